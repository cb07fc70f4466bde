Namespace ElmeRel
''' <summary>
''' The please-wait window shown while W模板 runs.
''' </summary>
Public Class TSS
    Inherits Form

    Friend WithEvents Label1 As Label

    ''' <summary>
    ''' The form has no logic of its own; its creator shows it and closes it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "正在处理，请稍候……", .Location = New Point(12, 12), .AutoSize = True}
        Controls.Add(Label1)
        Text = "请稍候"
        ClientSize = New Size(220, 40)
    End Sub
End Class
End Namespace
