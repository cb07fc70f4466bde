Namespace ElmeRel
''' <summary>
''' Copies each column of the active sheet whose header is found in row 1 of the chosen sheet, under that header.
''' </summary>
Public Class 复制相应列
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Combo1 As ComboBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "复制到工作表", .Location = New Point(12, 15), .AutoSize = True}
        Combo1 = New ComboBox With {.Location = New Point(100, 12)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(100, 45)}
        Controls.AddRange({Label1, Combo1, Button1})
        Text = "复制相应列"
        ClientSize = New Size(240, 80)
    End Sub

    ''' <summary>
    ''' Combo1 also accepts typed text, so the click handler checks the name against the sheets
    ''' again.
    ''' </summary>
    Private Sub 复制相应列_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        For Each ws In ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook.Sheets
            Combo1.Items.Add(ws.Name)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim app = ExcelHost.AddInAccess.ThisAddIn.Application
        ' The loop finds the sheet by exact name and leaves t as Nothing when none matches, so the
        ' next line can report it.
        Dim s = app.ActiveSheet, t As Object = Nothing
        For Each ws In app.ActiveWorkbook.Sheets
            If ws.Name = Combo1.Text Then t = ws
        Next
        If t Is Nothing Then MsgBox("没有这个工作表！") : Exit Sub
        ' The source header of each column is the first row of the used range, which is row 1 only
        ' when the used range starts there.
        Dim u = s.UsedRange
        For Each col In u.Columns
            ' LookAt:=1 is xlWhole, so a header must match the whole text of a cell in row 1 of
            ' the target sheet.
            Dim h = t.Rows(1).Find(What:=col.Cells(1, 1).Text, LookAt:=1)
            If h IsNot Nothing Then
                ' Rows run from 2 to the used range's last row, so target headers are never
                ' overwritten: for a used range of B3:D10, rows 2 through 10 are copied.
                For r = 2 To u.Row + u.Rows.Count - 1
                    ' Both sheets use the same row number, so each value keeps its source row in
                    ' the target.
                    t.Cells(r, h.Column).Value = s.Cells(r, col.Column).Value
                Next
            End If
        Next
    End Sub
End Class
End Namespace
