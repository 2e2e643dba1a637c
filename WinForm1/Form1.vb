' Starts a form whose read button downloads XML from a local web page into a DataSet and shows the
' authors table in a grid.
Imports System.Data
Imports System.Xml.XPath
Imports System.Net
Imports System.IO

Public Class Form1
  Inherits System.Windows.Forms.Form

  Public Shared Sub Main()
    Application.Run(New Form1())
  End Sub

  Public Sub New()
    MyBase.New()

    'この呼び出しは Windows フォーム デザイナで必要です。
    InitializeComponent()
    Me.ActiveControl = Me.btnRead

  End Sub

  Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

    '参考:「Visual Basic.NET Beta2 TIPS」
    '「WebからXMLデータを読み込みDataSetに任意のテーブル名で取り込む」

    Dim dataClient As New WebClient()
    Dim str As Stream = dataClient.OpenRead("http://localhost/aspxsamples/smpl02.aspx")

    Try
      Dim ds As New DataSet("authors")
      ds.ReadXml(str)

      ' グリッドにデータを表示
      DataGrid1.DataSource = ds
      ' ReadXml must infer a table named authors from the XML elements, because the DataSet name
      ' given above does not create a table.
      DataGrid1.DataMember = "authors"
      DataGrid1.CaptionText = "「authors」テーブル"
    Finally
      ' Runs even when ReadXml fails, so the response stream and client are released.
      str.Close()
      dataClient.Dispose()
    End Try

  End Sub

End Class
