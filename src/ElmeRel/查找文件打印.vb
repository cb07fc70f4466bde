Namespace ElmeRel
''' <summary>
''' Prints each .xlsx workbook of the typed folder whose file name contains the typed text; one
''' that isn't open is opened and closed again.
''' </summary>
Public Class 查找文件打印
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 12), .Width = 200}
        Label2 = New Label With {.Text = "文件名包含", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Location = New Point(80, 42)}
        Button1 = New Button With {.Text = "打印", .Location = New Point(80, 75)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Button1})
        Text = "查找文件打印"
        ClientSize = New Size(300, 110)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' n counts printed files. It stays 0 when the folder is missing, which leads to the
        ' message below.
        Dim n = 0
        If IO.Directory.Exists(Text1.Text) Then
            For Each f In IO.Directory.GetFiles(Text1.Text, "*.xlsx")
                ' The name test is case-sensitive, and an empty text matches every file.
                If Not IO.Path.GetFileName(f).Contains(Text2.Text) Then Continue For
                ' A workbook already open under the same full path is printed in its current
                ' state, unsaved edits included, instead of being reopened.
                Dim wb = ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks.Cast(Of Object).FirstOrDefault(Function(b) b.FullName = IO.Path.GetDirectoryName(IO.Path.GetFullPath(f)) & "\" & IO.Path.GetFileName(f))
                Dim opened = wb Is Nothing
                If opened Then wb = ExcelHost.AddInAccess.ThisAddIn.Application.Workbooks.Open(f)
                wb.PrintOut()
                ' Only workbooks opened here are closed, and without saving.
                If opened Then wb.Close(False)
                n += 1
            Next
        End If
        If n = 0 Then MsgBox("没有找到符合的文件！")
    End Sub
End Class
End Namespace
