Namespace ElmeRel
''' <summary>
''' Writes, from the active cell, rows of distinct random numbers from 1 to the maximum, each row sorted.
''' </summary>
Public Class 彩票
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Text3 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "注数", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Text = "5", .Location = New Point(80, 12)}
        Label2 = New Label With {.Text = "每注个数", .Location = New Point(12, 45), .AutoSize = True}
        Text2 = New TextBox With {.Text = "6", .Location = New Point(80, 42)}
        Label3 = New Label With {.Text = "最大号", .Location = New Point(12, 75), .AutoSize = True}
        Text3 = New TextBox With {.Text = "33", .Location = New Point(80, 72)}
        Button1 = New Button With {.Text = "确定", .Location = New Point(80, 105)}
        Controls.AddRange({Label1, Text1, Label2, Text2, Label3, Text3, Button1})
        Text = "彩票"
        ClientSize = New Size(200, 140)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Val reads only the leading number of each box, so "6注" gives 6 and empty text gives 0,
        ' which the check below rejects.
        Dim n = CInt(Val(Text1.Text)), k = CInt(Val(Text2.Text)), max = CInt(Val(Text3.Text))
        ' k may not exceed max because each row draws k distinct numbers out of 1..max.
        If n < 1 Or k < 1 Or k > max Then MsgBox("注数和个数须大于0，个数不能超过最大号！") : Exit Sub
        Dim cell = ExcelHost.AddInAccess.ThisAddIn.Application.ActiveCell
        Randomize()
        For i = 0 To n - 1
            Dim j = 0
            ' Shuffles 1..max by a random key, keeps the first k and sorts them ascending. With
            ' the defaults this gives 6 distinct numbers from 1 to 33.
            For Each x In Enumerable.Range(1, max).OrderBy(Function(y) Rnd()).Take(k).OrderBy(Function(y) y)
                ' Row i goes i rows below the active cell and number j goes j columns to its
                ' right, so the defaults fill a 5-by-6 block.
                cell.Offset(i, j).Value = x : j += 1
            Next
        Next
    End Sub
End Class
End Namespace
