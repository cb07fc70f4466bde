Namespace ElmeRel
''' <summary>
''' A message window: it shows TextValue31.
''' </summary>
Public Class FrmC
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(90, 45), .DialogResult = DialogResult.OK}
        Controls.AddRange({Label1, Button1})
        Text = "提示"
        ClientSize = New Size(250, 80)
    End Sub

    ''' <summary>
    ''' The label is set at load, so TextValue31 must be assigned before the form is shown; a
    ''' Nothing value leaves the label empty.
    ''' </summary>
    Private Sub FrmC_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = AppStateHolder.TextValue31
    End Sub
End Class
End Namespace
