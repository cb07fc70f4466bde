Public Class CellToolTests
    <Fact>
    Public Sub FillNumbersGivesStartAndStepDownTheSelection()
        Using s As New Session("x", "x", "x", "x")
            s.App.Range("B2:C4").Select()
            Dim f = CType(s.Click("Button4"), ElmeRel.G填充序号)
            f.Text1.Text = "5" : f.Text2.Text = "2.5"
            Session.Press(f)
            Assert.Equal({"x,", "x,5", "x,7.5", "x,10"}, Session.Rows(s.App.ActiveSheet))
            f.Text2.Text = "a"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub
End Class
