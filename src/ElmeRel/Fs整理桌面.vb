Namespace ElmeRel
''' <summary>
''' Moves the files of the desktop or a typed folder into sub-folders named by extension, but
''' not a file without one, nor one whose name is taken there.
''' </summary>
Public Class Fs整理桌面
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹（空为桌面）", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(12, 40), .Width = 290}
        Button1 = New Button With {.Text = "整理", .Location = New Point(12, 72)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "整理桌面"
        ClientSize = New Size(320, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim d = If(Text1.Text = "", Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Text1.Text)
        If Not My.Computer.FileSystem.DirectoryExists(d) Then MsgBox("文件夹不存在！") : Exit Sub
        Dim n = 0
        For Each f In My.Computer.FileSystem.GetFiles(d)
            Dim target = IO.Path.Combine(d, IO.Path.GetExtension(f).TrimStart("."c).ToLower(), IO.Path.GetFileName(f))
            If IO.Path.GetExtension(f) <> "" And Not IO.File.Exists(target) Then My.Computer.FileSystem.MoveFile(f, target) : n += 1
        Next
        MsgBox("已整理 " & n & " 个文件。")
    End Sub
End Class
End Namespace
