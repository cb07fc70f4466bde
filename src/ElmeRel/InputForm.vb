Namespace ElmeRel
''' <summary>
''' Asks TextValue31 (under TextValue28); the typed answer goes to TextValue30 when it closes.
''' </summary>
Public Class InputForm
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(12, 50), .Width = 180}
        Button1 = New Button With {.Text = "确定", .Location = New Point(200, 48), .DialogResult = DialogResult.OK}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "请输入"
        ClientSize = New Size(290, 85)
    End Sub

    ''' <summary>
    ''' TextValue28 and TextValue31 must be set before the form is shown; TextValue28 is the first
    ''' line and TextValue31 the line below.
    ''' </summary>
    Private Sub InputForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = AppStateHolder.TextValue28 & vbCrLf & AppStateHolder.TextValue31
    End Sub

    ''' <summary>
    ''' FormClosed fires however the form closes, so TextValue30 gets the box text even when the
    ''' user closes it with the title-bar X instead of OK.
    ''' </summary>
    Private Sub InputForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        AppStateHolder.TextValue30 = Text1.Text
    End Sub
End Class
End Namespace
