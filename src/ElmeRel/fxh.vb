Namespace ElmeRel
''' <summary>
''' The product's notice, shown once beside the template window.
''' </summary>
Public Class fxh
    Inherits Form

    Friend WithEvents Label1 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Label1.Text = "ElmeRel Excel 工具箱" & vbCrLf & "模板打印：把数据表的每一行填入模板，逐份打印。"
        Controls.Add(Label1)
        Text = "ElmeRel"
        ClientSize = New Size(300, 60)
    End Sub
End Class
End Namespace
