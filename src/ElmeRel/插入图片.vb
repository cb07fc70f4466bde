Namespace ElmeRel
''' <summary>
''' Puts the .jpg or .png that a cell of a typed column names (no extension) into the next cell.
''' </summary>
Public Class 插入图片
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
        Label1 = New Label With {.Text = "名称列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "A", .Location = New Point(90, 12)}
        Label2 = New Label With {.Text = "图片文件夹", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(90, 42), .Width = 220}
        Button1 = New Button With {.Text = "插入", .Location = New Point(90, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "插入图片"
        ClientSize = New Size(330, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text1.Text = "" Or Not My.Computer.FileSystem.DirectoryExists(Text2.Text) Then MsgBox("请输入名称列和存在的图片文件夹！") : Exit Sub
        ' Maps a file name without extension to its full path. If a.jpg and a.png both exist,
        ' whichever GetFiles lists later wins. Keys match case-sensitively.
        Dim pics As New Dictionary(Of String, String)
        For Each f In My.Computer.FileSystem.GetFiles(Text2.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg", "*.png")
            pics(IO.Path.GetFileNameWithoutExtension(f)) = f
        Next
        Dim ws = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveSheet
        ' Scans from row 1 to the last used row, whatever row the used range starts at.
        For r = 1 To ws.UsedRange.Row + ws.UsedRange.Rows.Count - 1
            ' v is the name cell's displayed text. c is the cell to its right, whose position and
            ' size the picture takes.
            Dim v = ws.Cells(r, Text1.Text).Text, c = ws.Cells(r, Text1.Text).Offset(0, 1)
            ' The picture is embedded rather than linked. Rows whose name matches no file are
            ' skipped.
            If pics.ContainsKey(v) Then ws.Shapes.AddPicture(pics(v), False, True, c.Left, c.Top, c.Width, c.Height)
        Next
    End Sub
End Class
End Namespace
