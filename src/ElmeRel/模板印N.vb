Namespace ElmeRel
''' <summary>
''' Asks the marker column and value, and whether the marked rows are skipped (N模板) or the only
''' ones filled (Y模板); then opens the template window with them.
''' </summary>
Public Class 模板印N
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Option1 As RadioButton
    Friend WithEvents Option2 As RadioButton
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "标记列", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "标记值", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42)}
        Option1 = New RadioButton With {.Text = "跳过标记行", .Checked = True, .Location = New Point(12, 72), .AutoSize = True}
        Option2 = New RadioButton With {.Text = "只印标记行", .Location = New Point(120, 72), .AutoSize = True}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 102)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Option1, Option2, Button1})
        Text = "模板印N"
        ClientSize = New Size(220, 135)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Only the marker column is required. An empty marker value is stored as it is.
        If Text1.Text = "" Then MsgBox("请输入标记所在的列！") : Exit Sub
        AppStateHolder.TextValue10 = If(Option1.Checked, "N模板", "Y模板")
        AppStateHolder.TextValue11 = Text1.Text
        AppStateHolder.TextValue12 = Text2.Text
        ' The three shared values are set before 模板表 is created, so they are in place when it is
        ' built and shown. This form then closes while the template window stays open.
        Dim f As New 模板表
        f.Show()
        Close()
    End Sub
End Class
End Namespace
