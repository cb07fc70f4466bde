Namespace ElmeRel
''' <summary>
''' A short text on using the add-in.
''' </summary>
Public Class Help
    Inherits Form

    ''' <summary>
    ''' The label has a fixed size, so the long text wraps inside 336 by 150.
    ''' </summary>
    Friend WithEvents Label1 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .Size = New Size(336, 150)}
        Label1.Text = "ElmeRel 在 Excel 中有两个选项卡：工具选项卡和 ElmeRel 选项卡。" & vbCrLf & vbCrLf &
            "每个按钮打开一个工具窗口，窗口里的操作作用于当前活动工作簿：先在表格中选好单元格或工作表，" &
            "再在窗口中填写内容，按窗口中的按钮（如「确定」「打印」）执行。" & vbCrLf & vbCrLf & "「推荐」列出 ElmeRel 选项卡上的工具，双击即可打开。"
        Controls.Add(Label1)
        Text = "帮助"
        ClientSize = New Size(360, 170)
    End Sub
End Class
End Namespace
