Namespace ElmeRel
''' <summary>
''' Replaces the typed text in every .txt file of a folder and says how many files changed.
''' </summary>
Public Class 查找替换txt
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
        Label1 = New Label With {.Text = "文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 220}
        Label2 = New Label With {.Text = "查找", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42)}
        Label3 = New Label With {.Text = "替换为", .Location = New Point(12, 75), .AutoSize = True}
        Text3 = New TextBox With {.Location = New Point(80, 72)}
        Button1 = New Button With {.Text = "替换", .Location = New Point(80, 105)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Label3, Text3, Button1})
        Text = "查找替换txt"
        ClientSize = New Size(320, 140)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Or evaluates both tests. An empty search text is refused because String.Replace does not
        ' accept one.
        If Text2.Text = "" Or Not My.Computer.FileSystem.DirectoryExists(Text1.Text) Then MsgBox("请输入存在的文件夹和要查找的内容！") : Exit Sub
        Dim n = 0
        For Each f In My.Computer.FileSystem.GetFiles(Text1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.txt")
            Dim s = IO.File.ReadAllText(f)
            ' Only files that contain the text are rewritten and counted. Every occurrence is
            ' replaced, case-sensitively, and WriteAllText without an encoding writes UTF-8.
            If s.Contains(Text2.Text) Then IO.File.WriteAllText(f, s.Replace(Text2.Text, Text3.Text)) : n += 1
        Next
        ' n is the number of files changed, not the number of replacements.
        MsgBox("已修改 " & n & " 个文件。")
    End Sub
End Class
End Namespace
