Namespace ElmeRel
''' <summary>
''' A new first sheet 目录 listing the workbook's sheet names or, when a folder is typed, its files.
''' </summary>
Public Class 目录文件夹
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹（空为工作表）", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(12, 40), .Width = 290}
        Button1 = New Button With {.Text = "生成目录", .Location = New Point(12, 72)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "目录"
        ClientSize = New Size(320, 110)
    End Sub

    ''' <summary>
    ''' An empty box lists the sheet names, read before the new sheet is added, so 目录 itself is not
    ''' listed. A folder path lists only its top-level file names.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim wb = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveWorkbook
        Dim names As New List(Of String)
        If Text1.Text = "" Then
            For Each ws In wb.Sheets
                names.Add(ws.Name)
            Next
        ElseIf My.Computer.FileSystem.DirectoryExists(Text1.Text) Then
            names.AddRange(My.Computer.FileSystem.GetFiles(Text1.Text).Select(Function(f) IO.Path.GetFileName(f)))
        Else
            MsgBox("文件夹不存在！") : Exit Sub
        End If
        Dim 目录 = wb.Sheets.Add(Before:=wb.Sheets(1))
        目录.Name = "目录"
        ' The leading apostrophe stores each name as text. A name like "001" keeps its zeros, and
        ' one starting with "=" is not taken as a formula.
        For i = 0 To names.Count - 1
            目录.Cells(i + 1, 1).Value = "'" & names(i)
        Next
    End Sub
End Class
End Namespace
