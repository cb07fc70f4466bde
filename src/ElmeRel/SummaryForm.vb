Namespace ElmeRel
''' <summary>
''' The end of a template run: TextValue27 and the number of rows done (NumberValue03).
''' </summary>
Public Class SummaryForm
    Inherits Form

    Friend WithEvents Label1 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Location = New Point(12, 12), .AutoSize = True}
        Controls.Add(Label1)
        Text = "完成"
        ClientSize = New Size(260, 60)
    End Sub

    Private Sub SummaryForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = AppStateHolder.TextValue27 & "：已完成 " & AppStateHolder.NumberValue03 & " 行"
    End Sub
End Class
End Namespace
