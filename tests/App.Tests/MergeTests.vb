''' <summary>
''' Drives the add-in's merge commands end to end through a Session. Each test fills sheets or saved
''' workbooks, clicks a ribbon button, and sets fields on the form that opens. It then presses the
''' form's OK button and compares the resulting sheet rows as comma-joined lines. Most tests press
''' again with input that cannot work, and expect exactly one message box recorded by the Session
''' timer and the workbook left as it was.
''' </summary>
Public Class MergeTests
    <Fact>
    Public Sub CopyColumnsPutsEachUnderItsHeaderAndLeavesAMissingHeaderEmpty()
        Using s As New Session("名称,数量,备注", "a,1,x", "b,2,y")
            Dim t = s.App.Sheets.Add(After:=s.App.Sheets(1))
            t.Name = "目标"
            ' The target's header order differs from the source's. 数量 comes first, 单价 has no
            ' source column, and 名称 is last.
            Session.Fill(t, "数量,单价,名称")
            ' Activating sheet 1 makes it the source, and the form's combo lists the other sheets
            ' as targets.
            s.App.Sheets(1).Activate()
            Dim f = CType(s.Click("Button22"), ElmeRel.复制相应列)
            Assert.Contains("目标", f.Combo1.Items.Cast(Of String))
            f.Combo1.Text = "目标"
            Session.Press(f)
            ' Values are matched by header name, not by position. Source column 2 (数量) lands in
            ' target column 1, and 单价 stays empty, which gives "1,,a".
            Assert.Equal({"数量,单价,名称", "1,,a", "2,,b"}, Session.Rows(t))
            f.Combo1.Text = "无此表"
            Session.Press(f)
            ' A sheet name that does not exist yields one message.
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub MergeSameNameAppendsTheSheetsOfThreeFilesAndClosesThem()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        ' The empty subfolder is used at the end to check the no-files case.
        IO.Directory.CreateDirectory(dir & "/empty")
        Using s As New Session("x")
            For i = 1 To 3
                Dim wb = s.App.Workbooks.Add()
                wb.Sheets(1).Name = "数据"
                Session.Fill(wb.Sheets(1), "名,数", "f" & i & "," & i)
                ' Only the second file gets an extra sheet, so sheets that exist in just one file
                ' must still be carried into the result.
                If i = 2 Then Session.Fill(wb.Sheets.Add(), "只在二")
                wb.SaveAs(dir & "/b" & i & ".xlsx")
                ' The third book stays open with B2 changed to 4 after saving. Expecting "f3,4"
                ' later shows that the open copy is read, not the saved 3. Books 1 and 2 are
                ' closed.
                If i = 3 Then wb.Sheets(1).Range("B2").Value = 4 Else wb.Close()
            Next
            Dim f = CType(s.Click("合并同名表"), ElmeRel.合并同名表)
            f.Text1.Text = dir
            Session.Press(f)
            ' The three books are the Session's book, the still-open b3 and the new merged book,
            ' so the merge closes the b1 and b2 it opened.
            Assert.Equal(3, s.App.Workbooks.Count)
            Dim nb = s.App.ActiveWorkbook
            ' Each file's header row is kept, so the header appears once per file.
            Assert.Equal({"名,数", "f1,1", "名,数", "f2,2", "名,数", "f3,4"}, Session.Rows(nb.Sheets("数据")))
            Assert.Equal({"只在二"}, Session.Rows(nb.Sheets(2)))
            f.Text1.Text = dir & "/empty"
            Session.Press(f)
            Assert.Single(s.Messages)
            ' An empty folder adds no workbook.
            Assert.Equal(3, s.App.Workbooks.Count)
        End Using
        IO.Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub MultiSheetMergeStacksRowsWithTheHeaderOnce()
        Using s As New Session("名,数", "a,1")
            Session.Fill(s.App.Sheets.Add(After:=s.App.Sheets(1)), "名,数", "b,2", "c,3")
            ' The empty sheet placed first contributes nothing to the merge.
            s.App.Sheets.Add(Before:=s.App.Sheets(1))
            Dim f = s.Click("Button15")
            Session.Press(f)
            ' The header is written once, then sheet 1's rows, then sheet 2's rows.
            Assert.Equal({"名,数", "a,1", "b,2", "c,3"}, Session.Rows(s.App.Sheets("合并")))
            Session.Press(f)
            Assert.Single(s.Messages)
            ' The four sheets are the three originals plus 合并. A second press finds 合并 already
            ' there, shows one message and adds nothing.
            Assert.Equal(4, s.App.Sheets.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MultiSheetSumAddsNumbersAndPassesOverText()
        Using s As New Session("项,值", "a,无")
            Session.Fill(s.App.Sheets.Add(After:=s.App.Sheets(1)), "项,值", "a,1")
            Session.Fill(s.App.Sheets.Add(After:=s.App.Sheets(2)), "项,值", "a,5")
            Session.Press(s.Click("多表汇总"))
            ' 无 in sheet 1 is skipped, so a's value is 1 + 5 = 6 from sheets 2 and 3.
            Assert.Equal({"项,值", "a,6"}, Session.Rows(s.App.Sheets("汇总")))
        End Using
    End Sub

    <Fact>
    Public Sub MergeSumGivesOneRowPerKeySeenTwice()
        Using s As New Session("类,金额", "a,1", "b,2", "a,3")
            Dim f = CType(s.Click("Button14"), ElmeRel.数据合并汇总)
            ' Text1 names the key column and Text2 names the column to sum.
            Session.Type(f, "Text1", "A", "Text2", "B")
            Session.Press(f)
            ' Key a occurs twice, giving 1 + 3 = 4, and rows keep first-seen order. The result
            ' goes to a new sheet, which becomes active.
            Assert.Equal({"类,金额", "a,4", "b,2"}, Session.Rows(s.App.ActiveSheet))
            f.Text2.Text = "2"
            Session.Press(f)
            ' "2" is not a column letter, so one message appears and no further sheet is added.
            Assert.Single(s.Messages)
            Assert.Equal(2, s.App.Sheets.Count)
        End Using
    End Sub
End Class
