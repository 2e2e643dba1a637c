// Runs the stand-in aspxsamples pages (stubs/aspxsamples) on a test's own data file.
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using NUnit.Framework;

namespace WinForms.Tests
{
    /// <summary>
    /// Starts the sample-page server as a separate process for one test's data file and kills it on
    /// Dispose, so each test wraps it in a using block around its form.
    /// </summary>
    internal sealed class AspxSamplesServer : IDisposable
    {
        private readonly Process server;

        public AspxSamplesServer(string dataFile)
        {
            string dir = TestContext.CurrentContext.TestDirectory;
            // Runs AspxSamples.exe under mono from the test directory, quoting both paths so
            // spaces in the directory stay inside one argument.
            ProcessStartInfo info = new ProcessStartInfo("mono",
                "\"" + Path.Combine(dir, "AspxSamples.exe") + "\" \"" + Path.Combine(dir, dataFile) + "\"");
            info.UseShellExecute = false;
            info.RedirectStandardOutput = true;
            server = Process.Start(info);
            // The server prints one line only after listener.Start(), so this read blocks until
            // requests are accepted and the form's first request is not refused.
            server.StandardOutput.ReadLine();
        }

        public static T Find<T>(Form form, string name) where T : Control
        {
            // Searches nested controls too and takes the first match; a missing name throws
            // IndexOutOfRangeException.
            return (T)form.Controls.Find(name, true)[0];
        }

        public static int Rows(Form form, DataGrid grid)
        {
            // Counts rows through the form's binding context for the grid's source and member,
            // which is the row count the grid shows.
            return form.BindingContext[grid.DataSource, grid.DataMember].Count;
        }

        public void Dispose()
        {
            // Waiting for exit lets port 80 be freed before the next test starts its own server.
            server.Kill();
            server.WaitForExit();
        }
    }
}
