Namespace ElmeRel
''' <summary>
''' A new sheet with a row a workbook of a folder: its file name, then its typed cells' values.
''' </summary>
Public Class 提取数据
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 220}
        Label2 = New Label With {.Text = "单元格", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "A1,B2", .Location = New Point(80, 42), .Width = 220}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "提取数据"
        ClientSize = New Size(320, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not My.Computer.FileSystem.DirectoryExists(Text1.Text) Then MsgBox("文件夹不存在！") : Exit Sub
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        ' Each comma-separated address becomes one output column after the name, so "A1,B2" fills
        ' columns B and C.
        Dim cells = Text2.Text.Split(","c)
        ' The results sheet is added once, before the loop, and every row is written to it through
        ' ws.
        Dim ws = app.ActiveWorkbook.Sheets.Add()
        Dim r = 0
        For Each f In My.Computer.FileSystem.GetFiles(Text1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.xlsx", "*.csv")
            ' A workbook already open under the same full path is reused instead of being opened a
            ' second time.
            Dim wb = app.Workbooks.Cast(Of Object).FirstOrDefault(Function(b) b.FullName = IO.Path.GetDirectoryName(IO.Path.GetFullPath(f)) & "\" & IO.Path.GetFileName(f))
            Dim opened = wb Is Nothing
            If opened Then wb = app.Workbooks.Open(f)
            r += 1
            ws.Cells(r, 1).Value = wb.Name
            For c = 0 To cells.Length - 1
                ' Values always come from the first sheet of each workbook.
                ws.Cells(r, c + 2).Value = wb.Sheets(1).Range(cells(c)).Value
            Next
            ' Only workbooks opened here are closed, and without saving. Ones the user already had
            ' open stay open.
            If opened Then wb.Close(False)
        Next
    End Sub
End Class
End Namespace
