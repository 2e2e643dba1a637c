' WinForm1's job: a click on btnRead shows the "authors" table served by the stand-in pages.
<TestFixture>
Public Class Form1Test

  <Test>
  Public Sub ClickShowsAuthorsTable()
    Dim dir As String = TestContext.CurrentContext.TestDirectory
    ' Runs AspxSamples.exe under mono with authors.xml as its argument, with each path quoted so
    ' spaces survive.
    Dim info As New ProcessStartInfo("mono", """" & Path.Combine(dir, "AspxSamples.exe") & """ """ & Path.Combine(dir, "authors.xml") & """")
    info.UseShellExecute = False
    info.RedirectStandardOutput = True
    Dim server As Process = Process.Start(info)
    Try
      ' Blocks until the server writes its first line, so the click comes only after that output.
      server.StandardOutput.ReadLine()
      Using form As New Form1()
        form.Show()
        CType(form.Controls.Find("btnRead", True)(0), Button).PerformClick()
        Dim grid As DataGrid = form.Controls.Find("DataGrid1", True)(0)

        Assert.AreEqual("authors", grid.DataMember)
        Assert.AreEqual("「authors」テーブル", grid.CaptionText)
        ' Counts the rows of the grid's source and member through the form's BindingContext,
        ' expecting two.
        Assert.AreEqual(2, form.BindingContext(grid.DataSource, grid.DataMember).Count)
        Assert.AreEqual("Hayashi", grid(1, 1))
      End Using
    Finally
      ' This is in Finally so the server is stopped even when an assertion fails.
      server.Kill()
      server.WaitForExit()
    End Try
  End Sub

End Class
