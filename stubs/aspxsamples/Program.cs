// Stand-in for the local web server's sample pages under http://localhost/aspxsamples/,
// which the three forms read and which are not part of this repository. Each page answers
// DataSet.WriteXml of a DataSet "pubs" holding the tables that page's caller reads, taken
// from the data file given as the first argument (data.xml beside this program by default),
// read anew for every request. An unknown page answers 404.
using System;
using System.Data;
using System.IO;
using System.Net;

namespace AspxSamples
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            string dataFile = args.Length > 0 ? args[0]
                : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml");
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://localhost:80/aspxsamples/");
            listener.Start();
            Console.WriteLine("listening on http://localhost/aspxsamples/, serving " + dataFile);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                string[] tables;
                XmlWriteMode mode = XmlWriteMode.WriteSchema;
                switch (context.Request.Url.AbsolutePath.ToLowerInvariant())
                {
                    case "/aspxsamples/smpl02.aspx":
                        tables = new string[] { "authors" };
                        mode = XmlWriteMode.IgnoreSchema;
                        break;
                    case "/aspxsamples/smpl02b.aspx":
                        tables = new string[] { "authors", "employee" };
                        break;
                    case "/aspxsamples/smpl02c.aspx":
                        tables = new string[] { "authors", "employee", "table1" };
                        break;
                    default:
                        context.Response.StatusCode = 404;
                        context.Response.Close();
                        continue;
                }
                DataSet data = new DataSet();
                data.ReadXml(dataFile);
                DataSet pubs = new DataSet("pubs");
                foreach (string table in tables)
                    pubs.Tables.Add(data.Tables[table].Copy());
                context.Response.ContentType = "text/xml; charset=utf-8";
                pubs.WriteXml(context.Response.OutputStream, mode);
                context.Response.Close();
            }
        }
    }
}
