Namespace ElmeRel
''' <summary>
''' Replaces the typed text in every .htm and .html page of a folder and says how many changed.
''' </summary>
Public Class 查找网页修改
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Text3 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "网页文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(90, 12), .Width = 220}
        Label2 = New Label With {.Text = "查找内容", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(90, 42), .Width = 220}
        Label3 = New Label With {.Text = "修改为", .Location = New Point(12, 75), .AutoSize = True}
        Text3 = New TextBox With {.Location = New Point(90, 72), .Width = 220}
        Button1 = New Button With {.Text = "修改", .Location = New Point(90, 105)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Label3, Text3, Button1})
        Text = "查找网页修改"
        ClientSize = New Size(330, 140)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Text2.Text = "" Or Not My.Computer.FileSystem.DirectoryExists(Text1.Text) Then MsgBox("请输入网页文件夹和查找内容！") : Exit Sub
        ' "*.htm*" matches both .htm and .html. The list is built in full before any write, so
        ' pages.Count is the number of pages changed.
        Dim pages = My.Computer.FileSystem.GetFiles(Text1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.htm*").Where(Function(f) IO.File.ReadAllText(f).Contains(Text2.Text)).ToList()
        For Each f In pages
            ' Each listed page is read a second time here and every occurrence replaced
            ' case-sensitively. Pages without the text were filtered out above and are not
            ' rewritten.
            IO.File.WriteAllText(f, IO.File.ReadAllText(f).Replace(Text2.Text, Text3.Text))
        Next
        MsgBox("已修改 " & pages.Count & " 个网页。")
    End Sub
End Class
End Namespace
