''' <summary>
''' Checks the printing commands by what reaches the Session's printer capture. Printed turns that
''' capture into lines: a "PRINT book sheet copies=n" line, then one comma-joined line per printed
''' row. Each test first gives input that should print nothing and expects exactly one message. It
''' then gives valid input and compares the exact printed lines, which also proves the first press
''' printed nothing.
''' </summary>
Public Class PrintTests
    Private Shared Function Printed(ByVal s As Session) As String()
        ' Tabs between cells become commas, and splitting on LF with empty entries removed drops
        ' the blank line left by the trailing newline.
        Return s.Printed.ToString().Replace(vbTab, ",").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub PrintItemsPrintsOnlyTheCheckedSheetsWithTheTypedCopies()
        Using s As New Session("a,1")
            ' The added sheet goes before the active one, which is why the list reads Sheet2,
            ' Sheet1.
            Session.Fill(s.App.ActiveWorkbook.Sheets.Add(), "b,2")
            Dim f = CType(s.Click("Button17"), ElmeRel.打印项)
            Assert.Equal({"Sheet2", "Sheet1"}, f.List1.Items.Cast(Of String)())
            ' Pressing with nothing checked prints nothing and shows one message.
            Session.Press(f)
            Assert.Single(s.Messages)
            ' Index 1 is Sheet1, and Text1 holds the copy count carried into "copies=3".
            f.List1.SetItemChecked(1, True) : f.Text1.Text = "3"
            Session.Press(f)
            Assert.Equal({"PRINT Book1 Sheet1 copies=3", "a,1"}, Printed(s))
        End Using
    End Sub

    <Fact>
    Public Sub SequencePrintWritesEachNumberIntoTheCellPerPage()
        Using s As New Session("编号,", "x,y")
            Dim f = CType(s.Click("Button18"), ElmeRel.顺序打印)
            ' B1 is the cell that receives the number, 9 is the start and 8 the end. A start above
            ' the end gives one message and no page.
            Session.Type(f, "Text1", "B1", "Text2", "9", "Text3", "8")
            Session.Press(f)
            Assert.Single(s.Messages)
            Assert.Empty(Printed(s))
            f.Text3.Text = "10"
            Session.Press(f)
            ' A range of 9 to 10 prints two pages of the same sheet, with B1 showing 9 and then
            ' 10.
            Assert.Equal({"PRINT Book1 Sheet1 copies=1", "编号,9", "x,y", "PRINT Book1 Sheet1 copies=1", "编号,10", "x,y"}, Printed(s))
        End Using
    End Sub

    <Fact>
    Public Sub FilterPrintLeavesOutRowsThatDontEqualAndShowsThemAgain()
        Using s As New Session("名称,类别", "a,甲", "b,乙", "c,甲")
            Dim f = CType(s.Click("Button19"), ElmeRel.筛选打印)
            ' No row has 丙 in column B, so nothing is printed and one message appears.
            Session.Type(f, "Text1", "B", "Text2", "丙")
            Session.Press(f)
            Assert.Single(s.Messages)
            f.Text2.Text = "甲"
            Session.Press(f)
            ' Printing the sheet again after the command shows row b is visible once more, so the
            ' hidden rows are restored after printing.
            s.App.ActiveSheet.PrintOut()
            Assert.Equal({"PRINT Book1 Sheet1 copies=1", "名称,类别", "a,甲", "c,甲", "PRINT Book1 Sheet1 copies=1", "名称,类别", "a,甲", "b,乙", "c,甲"}, Printed(s))
        End Using
    End Sub

    <Fact>
    Public Sub FindPrintPrintsTheHeaderAndTheRowsHoldingTheText()
        Using s As New Session("名称,备注", "苹果,红", "梨,黄", "红枣,干")
            Dim f = CType(s.Click("查找打印"), ElmeRel.查找打印)
            f.Text1.Text = "蓝"
            Session.Press(f)
            Assert.Single(s.Messages)
            f.Text1.Text = "红"
            Session.Press(f)
            ' 红 matches 苹果 through its note and 红枣 through its name, so any column counts. The
            ' header row is printed as well.
            Assert.Equal({"PRINT Book1 Sheet1 copies=1", "名称,备注", "苹果,红", "红枣,干"}, Printed(s))
        End Using
    End Sub

    <Fact>
    Public Sub FindFilePrintPrintsTheWorkbooksWhoseNameHoldsTheText()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "PrintTests")
        ' The folder is emptied first so only the two books saved below are found.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        Using s As New Session("a")
            For Each name In {"报表1", "其他"}
                Dim wb = s.App.Workbooks.Add()
                Session.Fill(wb.ActiveSheet, name & ",1")
                wb.SaveAs(folder & "\" & name & ".xlsx")
                ' 报表1 stays open with B1 changed to 2 after saving, and 其他 is closed.
                If name = "其他" Then wb.Close() Else wb.ActiveSheet.Range("B1").Value = 2
            Next
            Dim f = CType(s.Click("Button36"), ElmeRel.查找文件打印)
            Session.Type(f, "Text1", folder, "Text2", "月报")
            Session.Press(f)
            Assert.Single(s.Messages)
            f.Text2.Text = "报表"
            Session.Press(f)
            ' "报表1,2" shows the open copy was printed rather than the saved file. 其他 does not
            ' contain 报表, so it is not printed.
            Assert.Equal({"PRINT 报表1.xlsx Sheet1 copies=1", "报表1,2"}, Printed(s))
            ' Only the Session's book and 报表1 remain open, so the command leaves nothing else
            ' open.
            Assert.Equal(2, s.App.Workbooks.Count)
        End Using
    End Sub
End Class
