Namespace ElmeRel
Partial Class 模板表
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Text33 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ExtraButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Text22 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Text21 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Option2 As System.Windows.Forms.RadioButton
    Friend WithEvents Option1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents SelectionComboBox As System.Windows.Forms.ComboBox
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' GroupBox3 and Label17 fill the top, where the run panel (ProgressBar1 ... Button6) shows once
    ''' OK shrinks the window; the settings (GroupBox2) and the buttons lie below.
    ''' </summary>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        GroupBox3 = New GroupBox With {.Text = "使用说明", .Location = New Point(8, 4), .Size = New Size(424, 76)}
        Label13 = New Label With {.Text = "1. 激活数据表，点「读取」（结束行取自 A3）", .Location = New Point(10, 16), .AutoSize = True}
        Label14 = New Label With {.Text = "2. 激活模板工作簿，点「选择」（或选「生成模板文件」再选文件）", .Location = New Point(10, 34), .AutoSize = True}
        Label15 = New Label With {.Text = "3. 填写数据列和占位符，逗号分隔，一一对应，点「确定」", .Location = New Point(10, 52), .AutoSize = True}
        GroupBox3.Controls.AddRange({Label13, Label14, Label15})
        Label17 = New Label With {.Text = "每行数据填入一份模板并打印。", .Location = New Point(12, 84), .AutoSize = True}
        ProgressBar1 = New ProgressBar With {.Location = New Point(12, 10), .Size = New Size(410, 20), .Visible = False}
        StatusLabel = New Label With {.Location = New Point(12, 40), .AutoSize = True, .Visible = False}
        DetailLabel = New Label With {.Location = New Point(12, 62), .AutoSize = True, .Visible = False}
        Button6 = New Button With {.Text = "停止", .Location = New Point(347, 58), .Visible = False}
        GroupBox2 = New GroupBox With {.Text = "模板设置", .Location = New Point(8, 104), .Size = New Size(424, 212)}
        Label8 = New Label With {.Text = "数据表", .Location = New Point(10, 23), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(70, 20), .Width = 260}
        Button5 = New Button With {.Text = "读取", .Location = New Point(338, 18)}
        Label12 = New Label With {.Text = "模板", .Location = New Point(10, 51), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(70, 48), .Width = 260}
        Button4 = New Button With {.Text = "选择", .Location = New Point(338, 46)}
        Label5 = New Label With {.Text = "方式", .Location = New Point(10, 78), .AutoSize = True}
        Option1 = New RadioButton With {.Text = "填充并打印", .Checked = True, .Location = New Point(70, 75), .AutoSize = True}
        Option2 = New RadioButton With {.Text = "生成模板文件", .Location = New Point(170, 75), .AutoSize = True}
        Label7 = New Label With {.Text = "（前者用当前工作簿）", .Location = New Point(280, 78), .AutoSize = True}
        Label9 = New Label With {.Text = "数据列", .Location = New Point(10, 106), .AutoSize = True}
        Text3 = New TextBox With {.Location = New Point(70, 103), .Width = 200}
        Label11 = New Label With {.Text = "如 B,C", .Location = New Point(280, 106), .AutoSize = True}
        Label4 = New Label With {.Text = "占位符", .Location = New Point(10, 134), .AutoSize = True}
        Text4 = New TextBox With {.Location = New Point(70, 131), .Width = 200}
        Label6 = New Label With {.Text = "如 {姓名},{编号}", .Location = New Point(280, 134), .AutoSize = True}
        Label2 = New Label With {.Text = "从第", .Location = New Point(10, 166), .AutoSize = True}
        Text21 = New TextBox With {.Text = "2", .Location = New Point(70, 163), .Width = 50}
        Label1 = New Label With {.Text = "行到第", .Location = New Point(126, 166), .AutoSize = True}
        Text22 = New TextBox With {.Location = New Point(170, 163), .Width = 50}
        Label3 = New Label With {.Text = "行", .Location = New Point(226, 166), .AutoSize = True}
        Label10 = New Label With {.Text = "结束行取自 A3", .Location = New Point(280, 166), .AutoSize = True}
        Label16 = New Label With {.Text = "占位符写在模板的单元格里，数据列用列字母。", .Location = New Point(10, 188), .AutoSize = True}
        GroupBox2.Controls.AddRange({Label8, Text2, Button5, Label12, Text1, Button4, Label5, Option1, Option2, Label7, Label9, Text3, Label11, Label4, Text4, Label6, Label2, Text21, Label1, Text22, Label3, Label10, Label16})
        Label35 = New Label With {.Text = "打印", .Location = New Point(18, 329), .AutoSize = True}
        Text33 = New TextBox With {.Text = "1", .Location = New Point(78, 326), .Width = 50}
        Label36 = New Label With {.Text = "份", .Location = New Point(134, 329), .AutoSize = True}
        Label18 = New Label With {.Text = "打印机", .Location = New Point(170, 329), .AutoSize = True}
        SelectionComboBox = New ComboBox With {.Location = New Point(225, 326), .Width = 207}
        Button3 = New Button With {.Text = "保存设置", .Location = New Point(78, 360)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(188, 360)}
        Button2 = New Button With {.Text = "关闭", .Location = New Point(298, 360)}
        ExtraButton = New Button With {.Visible = False}
        Controls.AddRange({GroupBox3, Label17, ProgressBar1, StatusLabel, DetailLabel, Button6, GroupBox2, Label35, Text33, Label36, Label18, SelectionComboBox, Button3, Button1, Button2, ExtraButton})
        Timer1 = New Timer(components)
        Text = "模板打印"
        ClientSize = New Size(440, 394)
    End Sub
End Class
End Namespace
