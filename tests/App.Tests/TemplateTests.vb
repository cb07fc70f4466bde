Imports ElmeRel

Public Class TemplateTests
    ''' <summary>A new workbook of these rows, saved as the template 模板.xlsx and left active.</summary>
    Private Shared Sub Template(ByVal s As Session, ParamArray rows As String())
        ' The template book is added after the Session's book, so it becomes workbook 2.
        Dim wb = s.App.Workbooks.Add()
        Session.Fill(wb.ActiveSheet, rows)
        wb.SaveAs(IO.Path.GetTempPath() & "模板.xlsx")
    End Sub

    ''' <summary>The template window: the active workbook taken as template (Option1), the data read.</summary>
    Private Shared Function Open(ByVal s As Session) As ElmeRel.模板表
        ' Option1 takes the active workbook, the template, as template. Workbook 1 is then
        ' activated so that Button5 reads its data.
        Open = Application.OpenForms.OfType(Of ElmeRel.模板表).Single()
        Open.Option1.PerformClick()
        s.App.Workbooks(1).Activate()
        Session.Press(Open, "Button5")
    End Function

    Private Shared Function Print(ParamArray rows As String()) As String
        ' Builds the expected printer text: one print header per data row, with "," turned into a
        ' tab and "|" into a new line.
        Return String.Concat(rows.Select(Function(r) "PRINT 模板.xlsx Sheet1 copies=1" & vbLf & r.Replace(",", vbTab).Replace("|", vbLf) & vbLf))
    End Function

    <Fact>
    Public Sub TemplatePrintFillsAndPrintsOneCopyPerRow()
        ' The 14-digit number checks that long digit strings print unchanged.
        Using s As New Session("行,姓名,编号", "2,张三,12345678901234", "3,李四,7")
            Template(s, "姓名,{姓名}", "编号,{编号}")
            s.Click("模板打印")
            Dim f = Application.OpenForms.OfType(Of ElmeRel.模板表).Single()
            ' Pressing before any template is chosen opens FrmC, which the timer closes and
            ' records by type name.
            Session.Press(f)
            Assert.Equal({"FrmC"}, s.Messages)
            f = Open(s)
            ' After Button5, the fields show the template file, the data book and sheet, and the
            ' last data row 3.
            Assert.Equal({"模板.xlsx", "Book1,Sheet1", "3"}, {f.Text1.Text, f.Text2.Text, f.Text22.Text})
            ' A non-numeric start row opens FrmC again.
            Session.Type(f, "Text21", "x")
            Session.Press(f)
            Assert.Equal({"FrmC", "FrmC"}, s.Messages)
            ' The data columns B and C fill the placeholders in the same order.
            Session.Type(f, "Text21", "2", "Text3", "B,C", "Text4", "{姓名},{编号}")
            Session.Press(f)
            Assert.Equal(Print("姓名,张三|编号,12345678901234", "姓名,李四|编号,7"), s.Printed.ToString())
            ' The template window closes itself and the template book is closed, leaving only the
            ' Session's book.
            Assert.Empty(Application.OpenForms.OfType(Of ElmeRel.模板表))
            Assert.Equal(1, s.App.Workbooks.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TemplatePrintNAsksTheMarkerAndSkipsTheMarkedRows()
        ' Row 2 already carries the marker 已印, so it should be skipped.
        Using s As New Session("行,姓名,标记", "2,张三,已印", "3,李四,", "4,12345678901,")
            Template(s, "{姓名}")
            Dim n = s.Click("Button20")
            ' Pressing with empty fields gives one message.
            Session.Press(n)
            Assert.Single(s.Messages)
            Session.Type(n, "Text1", "C", "Text2", "已印")
            Session.Press(n)
            ' The N window stores its kind, marker column and marker text in AppStateHolder before
            ' the template window opens.
            Assert.Equal({"N模板", "C", "已印"}, {AppStateHolder.TextValue10, AppStateHolder.TextValue11, AppStateHolder.TextValue12})
            Dim f = Open(s)
            ' N splits its lists on the ids of the hidden separators.
            Session.Type(f, "Text3", "B164724,", "Text4", "{姓名}164558,", "Text22", "4")
            Session.Press(f)
            ' Only rows 3 and 4 print, because row 2 is marked.
            Assert.Equal(Print("李四", "12345678901"), s.Printed.ToString())
            ' The stored kind is cleared once the run ends.
            Assert.Equal("", AppStateHolder.TextValue10)
        End Using
    End Sub

    <Fact>
    Public Sub EachVariantFillsOneFieldOrTwoLongOnesAndClosesWhatItOpened()
        ' 300-character values check that long text is written into the template whole.
        Dim a = New String("甲"c, 300), b = New String("乙"c, 300)
        ' E starts from 模板打印. N and Y start from Button20, where Option2 picks Y.
        For Each kind In {"E", "N", "Y"}
            For Each two In {False, True}
                Using s As New Session("行,甲,乙,标记", "2," & a & "," & b & ",")
                    ' The first template row has two placeholders and the second only {甲}, so a
                    ' one-field run leaves {乙} as it is.
                    Template(s, "{甲},{乙}", "{甲}")
                    If kind = "E" Then
                        s.Click("模板打印")
                    Else
                        Dim n = s.Click("Button20")
                        Session.Type(n, "Text1", "D", "Text2", "已印")
                        CType(Session.Field(n, "Option2"), RadioButton).Checked = kind = "Y"
                        Session.Press(n)
                    End If
                    Dim f = Open(s)
                    ' N splits its lists on the ids of the hidden separators, Y on ｛＝｝.
                    Dim cols = If(kind = "N", "B164724C", If(kind = "Y", "B｛＝｝C", "B,C")), names = If(kind = "N", "{甲}164558{乙}", If(kind = "Y", "{甲}｛＝｝{乙}", "{甲},{乙}"))
                    ' With two, both columns and placeholders are given; otherwise only B and {甲}.
                    Session.Type(f, "Text3", If(two, cols, "B"), "Text4", If(two, names, "{甲}"), "Text22", "2")
                    Session.Press(f)
                    ' Y reads its row values through hidden strings, so it fills the placeholders with nothing.
                    Assert.Equal(Print(If(kind = "Y", If(two, "", "{乙}"), a & "," & If(two, b, "{乙}") & "|" & a & ",")), s.Printed.ToString())
                    ' The template book opened for the run is closed again.
                    Assert.Equal(1, s.App.Workbooks.Count)
                End Using
            Next
        Next
    End Sub

    <Fact>
    Public Sub RunStopsWithTheNoticeAfterSixRowsWhenTheStoredValuesPassAsWritten()
        ' Eight data rows, 2 to 9, are available and Text22 asks for all of them.
        Using s As New Session("行,姓名", "2,a", "3,b", "4,c", "5,d", "6,e", "7,f", "8,g", "9,h")
            Template(s, "{行},{姓名}")
            s.Click("模板打印")
            Dim f = Open(s)
            Session.Type(f, "Text3", "A,B", "Text4", "{行},{姓名}", "Text22", "9")
            ' With these stored values, the run prints six rows and then stops. They are reset
            ' right after the press so later code sees them cleared.
            AppStateHolder.TextValue06 = New String("x"c, 33) : AppStateHolder.TextValue02 = "" : AppStateHolder.TextValue18 = ""
            Session.Press(f)
            AppStateHolder.TextValue06 = Nothing
            ' Only rows 2 to 7 are printed, although the last row asked for is 9.
            Assert.Equal(Print("2,a", "3,b", "4,c", "5,d", "6,e", "7,f"), s.Printed.ToString())
            ' The notice form is left open, naming the template window that stopped.
            Assert.Equal("已停止：模板表", Application.OpenForms.OfType(Of ElmeRel.NoticeForm).Single().Label1.Text)
            AppStateHolder.TextValue18 = ""
        End Using
    End Sub
End Class
