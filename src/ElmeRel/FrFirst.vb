Namespace ElmeRel
''' <summary>
''' The welcome window; closing it stores vd, so Ribbon1_Load shows it only the first time.
''' </summary>
Public Class FrFirst
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .Size = New Size(276, 60)}
        Label1.Text = "欢迎使用 ElmeRel！" & vbCrLf & "功能区上的每个按钮打开一个工具窗口，点「帮助」了解用法。"
        Button1 = New Button With {.Text = "开始使用", .Location = New Point(110, 80)}
        Controls.AddRange({Label1, Button1})
        Text = "欢迎"
        ClientSize = New Size(300, 115)
    End Sub

    ''' <summary>
    ''' Close raises FormClosed, so this button also stores the registry flag.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub FrFirst_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' This also runs when the window is closed with the title-bar X; CreateSubKey opens the
        ' key if it already exists, so vd is simply rewritten.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\CTExcel").SetValue("vd", "1")
    End Sub
End Class
End Namespace
