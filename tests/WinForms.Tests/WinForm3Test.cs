// WinForm3's job: a click on btnRead shows three tables, and the first three rows of "table1"
// hide the checkbox at their position where field1 is 0.
using System;
using System.Windows.Forms;
using NUnit.Framework;

namespace WinForms.Tests
{
    [TestFixture]
    public class WinForm3Test
    {
        [Test]
        public void ClickShowsTablesAndHidesCheckBoxesWhereField1IsZero()
        {
            using (new AspxSamplesServer("pubs.xml"))
            using (WinForm3.Form1 form = new WinForm3.Form1())
            {
                form.Show();
                // Handling the click binds three grids and then sets checkbox visibility from
                // table1.
                AspxSamplesServer.Find<Button>(form, "btnRead").PerformClick();

                DataGrid grid1 = AspxSamplesServer.Find<DataGrid>(form, "DataGrid1");
                DataGrid grid2 = AspxSamplesServer.Find<DataGrid>(form, "DataGrid2");
                DataGrid grid3 = AspxSamplesServer.Find<DataGrid>(form, "DataGrid3");
                Assert.AreEqual("authors", grid1.DataMember);
                // Row 0, column 1 of authors, as the grid indexer takes the row first.
                Assert.AreEqual("Kimura", grid1[0, 1]);
                Assert.AreEqual("employee", grid2.DataMember);
                Assert.AreEqual(2, AspxSamplesServer.Rows(form, grid2));
                Assert.AreEqual("table1", grid3.DataMember);
                // The caption is compared as an exact string, including its brackets.
                Assert.AreEqual("「table1」テーブル", grid3.CaptionText);
                // table1 has four rows, but only three checkboxes are checked here, one for each
                // of the first three rows.
                Assert.AreEqual(4, AspxSamplesServer.Rows(form, grid3));
                Assert.IsTrue(AspxSamplesServer.Find<CheckBox>(form, "CheckBox1").Visible);
                // Only CheckBox2 is hidden, so pubs.xml must hold field1 = 0 in the second row and
                // nonzero values in the first and third.
                Assert.IsFalse(AspxSamplesServer.Find<CheckBox>(form, "CheckBox2").Visible);
                Assert.IsTrue(AspxSamplesServer.Find<CheckBox>(form, "CheckBox3").Visible);
            }
        }

        [Test]
        public void Field1NotANumberThrowsAfterGridsAreBoundAndEarlierRowsApplied()
        {
            // This data file holds a field1 value that cannot be cast to a number.
            using (new AspxSamplesServer("field1-not-a-number.xml"))
            using (WinForm3.Form1 form = new WinForm3.Form1())
            {
                form.Show();
                Button button = AspxSamplesServer.Find<Button>(form, "btnRead");

                // The exception escapes PerformClick because the handler runs on the test thread.
                Assert.Throws<InvalidCastException>(() => button.PerformClick());
                // The grids are bound before the failing cast, so DataMember is already set when
                // the exception escapes.
                Assert.AreEqual("table1", AspxSamplesServer.Find<DataGrid>(form, "DataGrid3").DataMember);
                // CheckBox1 is hidden while CheckBox3 stays visible, which matches the loop
                // applying rows up to the bad field1 value and then stopping.
                Assert.IsFalse(AspxSamplesServer.Find<CheckBox>(form, "CheckBox1").Visible);
                Assert.IsTrue(AspxSamplesServer.Find<CheckBox>(form, "CheckBox3").Visible);
            }
        }
    }
}
