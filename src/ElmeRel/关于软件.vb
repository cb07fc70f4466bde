Namespace ElmeRel
''' <summary>
''' About: the product name, the add-in's version and the registration values that Ribbon1_Load read.
''' </summary>
Public Class 关于软件
    Inherits Form

    Friend WithEvents Label1 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Label1.Text = "ElmeRel Excel 工具箱" & vbCrLf & "版本 " & GetType(关于软件).Assembly.GetName().Version.ToString() & vbCrLf & vbCrLf &
            "注册用户：" & SharedState.renn & vbCrLf & "注册码：" & If(SharedState.Zcm = "", "未注册", SharedState.Zcm)
        Controls.Add(Label1)
        Text = "关于软件"
        ClientSize = New Size(260, 110)
    End Sub
End Class
End Namespace
