Namespace ElmeRel
''' <summary>
''' The notice that stops a template run; it shows TextValue18, set just before it is shown.
''' </summary>
Public Class NoticeForm
    Inherits Form

    Friend WithEvents Label1 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Controls.Add(Label1)
        Text = "提示"
        ClientSize = New Size(300, 60)
    End Sub

    Private Sub NoticeForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = "已停止：" & AppStateHolder.TextValue18
    End Sub
End Class
End Namespace
