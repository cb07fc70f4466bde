''' <summary>
''' Exercises tools that rewrite the active sheet in place: sorting, ranking, random numbers, and
''' deleting rows, sheets or empty lines. It also covers replacing text and comparing columns. Each
''' test reads the used range back after a valid press and checks the messages after an invalid one.
''' Several sessions begin every row with an empty column A, so the used range starts at column B
''' and the read-back lines lack that column.
''' </summary>
Public Class SheetToolTests
    <Fact>
    Public Sub SortOrdersRowsBelowTheHeaderByKeyTextDescending()
        ' C is the key column and Option2 selects descending order. Keys compare as text, so at
        ' the second character 9 > 2 > 1 orders 第9号, 第2号, 第10号.
        Using s As New Session(",名,号", ",甲,第9号", ",乙,第10号", ",丙,第2号")
            Dim f = CType(s.Click("Button33"), ElmeRel.自由排序)
            f.Text1.Text = "C" : f.Option2.Checked = True
            Session.Press(f)
            Assert.Equal({"名,号", "甲,第9号", "丙,第2号", "乙,第10号"}, Session.Rows(s.App.ActiveSheet))
            ' "2" is not a column letter and gives one message.
            f.Text1.Text = "2"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub NumberSortOrdersByTheNumberInsideTheText()
        Using s As New Session(",名,号", ",甲,第9号", ",乙,第10号", ",丙,第2号", ",丁,")
            Dim f = CType(s.Click("Button41"), ElmeRel.自由数字排序)
            ' A lower-case letter is accepted. The numbers read from the text are 9, 10 and 2, and
            ' the blank cell sorts first, giving 丁, 2, 9, 10.
            f.Text1.Text = "c"
            Session.Press(f)
            Assert.Equal({"名,号", "丁,", "丙,第2号", "甲,第9号", "乙,第10号"}, Session.Rows(s.App.ActiveSheet))
            ' An empty column field gives one message.
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RankGivesOneToTheHighestAndTiesShareARank()
        ' Values entered with an apostrophe are stored as text but still ranked as numbers. 10
        ' ranks 1 and 9 ranks 2, both 5s share rank 3, and 无 gets no rank.
        Using s As New Session(",名,额,名次", ",甲,'5,", ",乙,'10,", ",丙,5,", ",丁,9,", ",戊,无,")
            Dim f = CType(s.Click("销售排名"), ElmeRel.销售排名)
            Session.Type(f, "Text1", "C", "Text2", "D")
            Session.Press(f)
            Assert.Equal({"名,额,名次", "甲,5,3", "乙,10,1", "丙,5,3", "丁,9,2", "戊,无,"}, Session.Rows(s.App.ActiveSheet))
            ' A two-letter column name is rejected with one message.
            f.Text2.Text = "CD"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LotteryWritesSortedDistinctNumbersFromTheActiveCell()
        Using s As New Session()
            ' The output starts at the active cell B2.
            s.App.Range("B2").Select()
            Dim f = CType(s.Click("彩票"), ElmeRel.彩票)
            ' The fields ask for 3 rows of 7 distinct numbers drawn up to 7. Every row must
            ' therefore be exactly 1 to 7 sorted, which fills B2:H4 and keeps the random result
            ' checkable.
            Session.Type(f, "Text1", "3", "Text2", "7", "Text3", "7")
            Session.Press(f)
            Assert.Equal("$B$2:$H$4", s.App.ActiveSheet.UsedRange.Address)
            Assert.All(Session.Rows(s.App.ActiveSheet), Sub(r) Assert.Equal("1,2,3,4,5,6,7", r))
            ' Eight distinct numbers cannot be drawn up to 7, so one message appears.
            f.Text2.Text = "8"
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRowsRemovesEachRowHoldingTheText()
        Using s As New Session("名,备注", "甲,作废", "乙,已作废", "丙,好")
            Dim f = CType(s.Click("Button10"), ElmeRel.删除某内容所在行)
            ' Cells that merely contain the text match, so 已作废 is deleted along with 作废.
            f.Text1.Text = "作废"
            Session.Press(f)
            Assert.Equal({"名,备注", "丙,好"}, Session.Rows(s.App.ActiveSheet))
            f.Text1.Text = ""
            Session.Press(f)
            ' The count of deleted rows is kept as the first message, followed by the prompt for
            ' empty input.
            Assert.Equal({"共删除2行", "请输入要查找的内容！"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteSheetsDeletesTheCheckedAndKeepsTheLast()
        Using s As New Session("a")
            ' Each added sheet goes before the active one, so the order is Sheet3, Sheet2, Sheet1.
            s.App.Sheets.Add() : s.App.Sheets.Add()
            Dim f = CType(s.Click("Button13"), ElmeRel.删除某表)
            f.List1.SetItemChecked(f.List1.Items.IndexOf("Sheet2"), True)
            Session.Press(f)
            Assert.Equal({"Sheet3", "Sheet1"}, s.App.Sheets.Cast(Of Object).Select(Function(w) w.Name).ToArray())
            ' Checking every remaining sheet deletes none: the count stays 2 and one message is
            ' shown.
            f.List1.SetItemChecked(0, True) : f.List1.SetItemChecked(1, True)
            Session.Press(f)
            Assert.Equal(2, s.App.Sheets.Count)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CleanDeletesTheEmptyRows()
        ' A "," row is a fully empty row between data rows.
        Using s As New Session("a,1", ",", "b,2", ",", "c,3")
            Dim f = s.Click("删除")
            Session.Press(f)
            ' The second press finds no empty row and gives the second message.
            Session.Press(f)
            Assert.Equal({"a,1", "b,2", "c,3"}, Session.Rows(s.App.ActiveSheet))
            Assert.Equal({"共删除2个空行", "没有空行！"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheTextAndCountsTheCells()
        Using s As New Session("名,地", "甲,北京市", "乙,北京", "丙,上海")
            Dim f = CType(s.Click("Button11"), ElmeRel.数据替换)
            ' Matches inside a cell are replaced too, so 北京市 becomes 京市. The count is of cells,
            ' which is 2 here.
            Session.Type(f, "Text1", "北京", "Text2", "京")
            Session.Press(f)
            Assert.Equal({"名,地", "甲,京市", "乙,京", "丙,上海"}, Session.Rows(s.App.ActiveSheet))
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Equal({"共替换2个单元格", "请输入要查找的内容！"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CompareTellsWhetherTheFirstColumnsValueIsInTheSecond()
        ' Column B is checked against column C, and the result goes to column D.
        Using s As New Session(",甲,乙,结果", ",1,3,", ",2,1,", ",3,5,")
            Dim f = CType(s.Click("对比"), ElmeRel.数据对比)
            Session.Type(f, "Text1", "B", "Text2", "C", "Text3", "D")
            Session.Press(f)
            ' 1 and 3 occur somewhere in column C (3, 1, 5), while 2 does not.
            Assert.Equal({"甲,乙,结果", "1,3,相同", "2,1,不同", "3,5,相同"}, Session.Rows(s.App.ActiveSheet))
            ' An empty result column gives one message.
            f.Text3.Text = ""
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub
End Class
