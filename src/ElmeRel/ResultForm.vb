Namespace ElmeRel
''' <summary>
''' Says that W模板 has written the template files.
''' </summary>
Public Class ResultForm
    Inherits Form

    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' DialogResult OK makes this button close the form when it is shown with ShowDialog.
    ''' </summary>
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "模板文件已生成。", .Location = New Point(12, 12), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(90, 45), .DialogResult = DialogResult.OK}
        Controls.AddRange({Label1, Button1})
        Text = "生成模板"
        ClientSize = New Size(250, 80)
    End Sub
End Class
End Namespace
