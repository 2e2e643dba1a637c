// WinForm2's job: a click on btnRead shows "authors" and "employee" from the stand-in pages.
using System.Windows.Forms;
using NUnit.Framework;

namespace WinForms.Tests
{
    [TestFixture]
    public class WinForm2Test
    {
        [Test]
        public void ClickShowsAuthorsAndEmployeeTables()
        {
            // The using blocks dispose in reverse order, so the form is closed before the server
            // is killed.
            using (new AspxSamplesServer("pubs.xml"))
            using (WinForm2.Form1 form = new WinForm2.Form1())
            {
                form.Show();
                // PerformClick runs btnRead's handler synchronously, so the grids are already
                // bound when it returns.
                AspxSamplesServer.Find<Button>(form, "btnRead").PerformClick();
                DataGrid grid1 = AspxSamplesServer.Find<DataGrid>(form, "DataGrid1");
                DataGrid grid2 = AspxSamplesServer.Find<DataGrid>(form, "DataGrid2");

                Assert.AreEqual("authors", grid1.DataMember);
                // The counts and cell values checked below come from pubs.xml: one authors row and
                // two employee rows.
                Assert.AreEqual(1, AspxSamplesServer.Rows(form, grid1));
                // The DataGrid indexer is [row, column], so this reads row 0, column 1.
                Assert.AreEqual("Kimura", grid1[0, 1]);
                Assert.AreEqual("employee", grid2.DataMember);
                Assert.AreEqual(2, AspxSamplesServer.Rows(form, grid2));
                Assert.AreEqual("Okada", grid2[1, 1]);
            }
        }
    }
}
