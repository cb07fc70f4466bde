Namespace ElmeRel
''' <summary>
''' Gives the selection a drop-down list of the typed comma-separated items.
''' </summary>
Public Class 下拉列表
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "选项（用逗号隔开）", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(12, 40), .Width = 176}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 70)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "下拉列表"
        ClientSize = New Size(200, 105)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' An empty item list is refused before Validation is touched.
        If Text1.Text = "" Then MsgBox("请输入下拉列表的选项！") : Exit Sub
        With ExcelHost.AddInAccess.ThisAddIn.Application.Selection.Validation
            ' The old rule is deleted first because Validation.Add fails on cells that already
            ' have one; the typed text is used as the list source unchanged, so "A,B,C" gives
            ' three items.
            .Delete()
            ' 3 = xlValidateList, 1 = xlValidAlertStop, 1 = xlBetween
            .Add(3, 1, 1, Text1.Text)
        End With
    End Sub
End Class
End Namespace
