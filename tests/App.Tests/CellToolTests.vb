''' <summary>
''' Checks the ribbon's cell tools. Each test builds a sheet from comma-separated rows and selects a
''' range. It then opens the tool's form with its button, fills the text boxes and presses the form.
''' Session.Rows must then match the expected sheet row by row. Every test also gives bad or empty
''' input at least once and expects the single message it draws.
''' </summary>
Public Class CellToolTests
    <Fact>
    Public Sub FillNumbersGivesStartAndStepDownTheSelection()
        Using s As New Session("x", "x", "x", "x")
            s.App.Range("B2:C4").Select()
            Dim f = CType(s.Click("Button4"), ElmeRel.G填充序号)
            f.Text1.Text = "5" : f.Text2.Text = "2.5"
            Session.Press(f)
            ' Start 5 and step 2.5 over B2:C4 fill only column B: 5, then 5+2.5 = 7.5, then 10.
            ' Column C stays empty, and row 1 shows "x," because column B is now used.
            Assert.Equal({"x,", "x,5", "x,7.5", "x,10"}, Session.Rows(s.App.ActiveSheet))
            f.Text2.Text = "a"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RenumberCountsOnlyTheFilledCells()
        Using s As New Session("a", "x", "", "y")
            s.App.Range("A1:B4").Select()
            Dim f = s.Click("Button6")
            Session.Press(f)
            ' Blank A3 is skipped rather than numbered, so the filled cells get 1, 2 and 3. The
            ' empty column B stays empty.
            Assert.Equal({"1", "2", "", "3"}, Session.Rows(s.App.ActiveSheet))
            s.App.Range("C1:C3").Select()
            ' C1:C3 holds no filled cell, which draws the message.
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FillAreaGivesEmptyCellsTheValueAbove()
        Using s As New Session("a,1", ",", "b,", ",2")
            s.App.Range("A2:B4").Select()
            Dim f = s.Click("填充")
            Session.Press(f)
            ' Within A2:B4, A2 takes "a" and B2 takes "1" from row 1. B3 then takes the 1 just
            ' written into B2, and A4 takes "b" from A3. A second press finds no empty cell left
            ' and gives the message.
            Assert.Equal({"a,1", "a,1", "b,1", "b,2"}, Session.Rows(s.App.ActiveSheet))
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ZeroPaddingReachesTheWidthAndKeepsLongerNumbersAndText()
        Using s As New Session("7,abc", "123,12345")
            s.App.Range("A1:B2").Select()
            Dim f = CType(s.Click("Button42"), ElmeRel.G数字自动补零)
            f.Text1.Text = "4"
            Session.Press(f)
            ' At width 4, 7 becomes 0007 and 123 becomes 0123. The longer 12345 and the text "abc"
            ' are left as they were.
            Assert.Equal({"0007,abc", "0123,12345"}, Session.Rows(s.App.ActiveSheet))
            ' The result is stored as text, so Excel cannot drop the leading zeros again.
            Assert.IsType(Of String)(s.App.Range("A1").Value)
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CopyWithoutFormatWritesValuesAtTheAddress()
        Using s As New Session("'007,2", "3,4")
            s.App.Range("B1").NumberFormat = "0%"
            s.App.Range("A1:B2").Select()
            Dim f = CType(s.Click("Button44"), ElmeRel.G无格式复制)
            f.Text1.Text = "D1"
            Session.Press(f)
            ' D1:E2 get the plain values. The apostrophe keeps "007" as text, while B1's 2 shown
            ' as 200% arrives as 2 without the percent format.
            Assert.Equal({"007,200%,,007,2", "3,4,,3,4"}, Session.Rows(s.App.ActiveSheet))
            s.App.Range("A1:A2").Select()
            f.Text1.Text = "A2"
            Session.Press(f)
            ' The copy overlaps its source, yet A3 gets 3 and not 007. So the source values are
            ' read before any is written.
            Assert.Equal({"007,200%,,007,2", "007,4,,3,4", "3,,,,"}, Session.Rows(s.App.ActiveSheet))
            f.Text1.Text = "1D"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LocateSelectsTheFirstMatchAndCountsThem()
        Using s As New Session("梨,苹果", "苹果汁,x")
            Dim f = CType(s.Click("定位"), ElmeRel.定位)
            f.Text1.Text = "苹果"
            Session.Press(f)
            ' B1 matches exactly and A2 only contains the text. B1 is the cell expected to be
            ' selected, and the count still includes both.
            Assert.Equal("$B$1", s.App.Selection.Address)
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Equal({"共找到 2 个单元格", "请输入要定位的内容！"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub EachCellFormatShowsInTheText()
        Using s As New Session("0.5,0.5,0.5,45000,0.5")
            Dim f = CType(s.Click("格式"), ElmeRel.单元格格式)
            For i = 0 To 4
                s.App.Range("A1").Offset(0, i).Select()
                f.List1.SelectedIndex = i
                Session.Press(f)
            Next
            ' Cells A1 to E1 take formats 0 to 4 in turn. Format 0 leaves 0.5, 1 shows two
            ' decimals, 2 shows a percent and 3 turns the serial 45000 into a year-month-day date.
            ' Format 4 shows 0.5 unchanged.
            Assert.Equal({"0.5,0.50,50%,2023-03-15,0.5"}, Session.Rows(s.App.ActiveSheet))
            f.List1.SelectedIndex = -1
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownListGoesOnTheSelection()
        Using s As New Session("x", "y", "z")
            s.App.Range("A1:A2").Select()
            Dim f = CType(s.Click("Button25"), ElmeRel.下拉列表)
            f.Text1.Text = "是,否"
            Session.Press(f)
            ' Only the selected cells get the list, and Formula1 keeps the comma list as typed.
            Assert.Equal("是,否", s.App.Range("A2").Validation.Formula1)
            Assert.Null(s.App.Range("A3").Validation.Formula1)
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub
End Class
