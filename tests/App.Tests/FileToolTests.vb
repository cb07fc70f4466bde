Imports System.IO
Imports System.Drawing

''' <summary>
''' Tests of the folder and file tools. Each test points a tool at a fresh temporary folder built by
''' Folder, then checks the files, sheets and messages that result.
''' </summary>
Public Class FileToolTests
    ''' <summary>A new folder with the files given as "name=text".</summary>
    Private Shared Function Folder(ParamArray files As String()) As String
        ' A random name under the temp path makes each call a new folder, and no arguments give an
        ' empty one. A name holding a slash gets its subfolder created first. The text is only
        ' what lies between the first and second "=", so test contents must hold no "=".
        Dim d = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(d)
        For Each f In files
            Dim p = Path.Combine(d, f.Split("="c)(0))
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllText(p, f.Split("="c)(1))
        Next
        Return d
    End Function

    <Fact>
    Public Sub ExportTextWritesTheUsedRangeTabSeparated()
        Using s As New Session("姓名,城市", "张三,北京")
            Dim f = CType(s.Click("Button27"), ElmeRel.导出为文本)
            f.Text1.Text = Path.Combine(Folder(), "a.txt")
            Session.Press(f)
            ' Cells in a row are joined by tabs, and each row, the last included, ends with CRLF.
            Assert.Equal("姓名" & vbTab & "城市" & vbCrLf & "张三" & vbTab & "北京" & vbCrLf, File.ReadAllText(f.Text1.Text))
            f.Text1.Text = ""
            Session.Press(f)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractColumnWritesItsNonEmptyValues()
        Using s As New Session("名称,数量", "苹果,", "梨,3")
            Dim f = CType(s.Click("提取数据到文本"), ElmeRel.提取数据到文本)
            Session.Type(f, "Text1", "B", "Text2", Path.Combine(Folder(), "b.txt"))
            Session.Press(f)
            ' The empty quantity in row 2 is left out, so only the header and 3 are written.
            Assert.Equal({"数量", "3"}, File.ReadAllLines(f.Text2.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractDataGivesARowPerWorkbook()
        Using s As New Session("a")
            Dim d = Folder("a.csv=x,1" & vbLf & "y,2")
            Dim b = s.App.Workbooks.Add()
            Session.Fill(b.ActiveSheet, "u,v", "w,9")
            ' b.xlsx is saved with 9 in B2, then changed to 8 without saving. Expecting 8 shows
            ' the tool reads the open workbook rather than the file.
            b.SaveAs(Path.Combine(d, "b.xlsx")) : b.ActiveSheet.Range("B2").Value = 8
            s.App.Workbooks(1).Activate()
            Dim f = CType(s.Click("Button37"), ElmeRel.提取数据)
            Session.Type(f, "Text1", d, "Text2", "A1,B2")
            Session.Press(f)
            ' A1 and B2 of a.csv are x and 2. The rows are sorted because the order the files are
            ' visited in is not fixed.
            Assert.Equal({"a.csv,x,2", "b.xlsx,u,8"}, Session.Rows(s.App.Workbooks(1).ActiveSheet).OrderBy(Function(r) r))
            ' Two workbooks are still open, so the tool left none of the files it opened behind.
            Assert.Equal(2, s.App.Workbooks.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceInTxtKeepsTabsAndChineseAndCountsFiles()
        Using s As New Session("a")
            Dim d = Folder("a.txt=姓名" & vbTab & "张三" & vbCrLf, "b.txt=李四", "c.htm=张三")
            Dim f = CType(s.Click("Button38"), ElmeRel.查找替换txt)
            Session.Type(f, "Text1", d, "Text2", "张三", "Text3", "王五")
            ' b.txt holds no match and c.htm is not a .txt file, so only a.txt changes. The second
            ' press finds nothing left to replace and reports 0.
            Session.Press(f)
            Session.Press(f)
            Assert.Equal("姓名" & vbTab & "王五" & vbCrLf, File.ReadAllText(Path.Combine(d, "a.txt")))
            Assert.Equal("张三", File.ReadAllText(Path.Combine(d, "c.htm")))
            Assert.Equal({"已修改 1 个文件。", "已修改 0 个文件。"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceInPagesTakesHtmAndHtmlOnly()
        Using s As New Session("a")
            Dim d = Folder("a.htm=<b>张三</b>", "b.html=张三", "c.txt=张三")
            Dim f = CType(s.Click("Button43"), ElmeRel.查找网页修改)
            Session.Type(f, "Text1", d, "Text2", "张三", "Text3", "王五")
            Session.Press(f)
            ' The .htm and .html files are changed, and the markup around the match survives. The
            ' .txt file is untouched.
            Assert.Equal({"<b>王五</b>", "王五", "张三"}, {"a.htm", "b.html", "c.txt"}.Select(Function(n) File.ReadAllText(Path.Combine(d, n))))
            ' A folder that does not exist gives the same message as empty input.
            f.Text1.Text = d & "x"
            Session.Press(f)
            Assert.Equal({"已修改 2 个网页。", "请输入网页文件夹和查找内容！"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ContentsListsSheetsOrTheFilesOfAFolder()
        Using s As New Session("a")
            Dim f = CType(s.Click("Button7"), ElmeRel.目录文件夹)
            ' With Text1 empty, a 目录 sheet is added before Sheet1 and lists the workbook's sheets.
            Session.Press(f)
            Assert.Equal({"目录", "Sheet1"}, s.App.Sheets.Cast(Of Object).Select(Function(w) w.Name))
            Assert.Equal({"Sheet1"}, Session.Rows(s.App.Sheets(1)))
            s.App.Sheets(1).Delete()
            ' After the old 目录 is deleted, a folder path makes the tool rebuild 目录 listing that
            ' folder's file names.
            f.Text1.Text = Folder("1.txt=x")
            Session.Press(f)
            Assert.Equal({"1.txt"}, Session.Rows(s.App.Sheets("目录")))
            ' An unknown folder adds no sheet and only shows the message.
            f.Text1.Text &= "x"
            Session.Press(f)
            Assert.Equal(2, s.App.Sheets.Count)
            Assert.Single(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TidyMovesFilesByExtensionAndLeavesThoseInPlace()
        Using s As New Session("a")
            ' b.JPG moves into a lowercase jpg folder and keeps its name. a.txt stays because
            ' txt/a.txt already exists, and README has no extension, so only one file is counted.
            Dim d = Folder("a.txt=new", "b.JPG=x", "README=x", "txt/a.txt=old")
            Dim f = CType(s.Click("Button31"), ElmeRel.Fs整理桌面)
            f.Text1.Text = d
            Session.Press(f)
            Assert.Equal({"new", "x", "x", "old"}, {"a.txt", "README", "jpg/b.JPG", "txt/a.txt"}.Select(Function(n) File.ReadAllText(Path.Combine(d, n))))
            Assert.Equal({"已整理 1 个文件。"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertTurnsXlsxAndCsvIntoEachOtherUnlessTheTwinExists()
        Using s As New Session("a")
            Dim d = Folder("a.csv=x,1", "c.csv=old", "c.xlsx=old")
            Dim b = s.App.Workbooks.Add()
            Session.Fill(b.ActiveSheet, "y,2")
            ' b.xlsx is saved with 2 in B1, then set to 3 without saving. The CSV gets 3, so the
            ' open workbook is converted, and Same shows it is still the open one.
            b.SaveAs(Path.Combine(d, "b.xlsx")) : b.ActiveSheet.Range("B1").Value = 3
            Dim f = CType(s.Click("Button35"), ElmeRel.格式转换)
            f.Text1.Text = d
            Session.Press(f)
            Assert.Equal({"y,3"}, File.ReadAllLines(Path.Combine(d, "b.csv")))
            Assert.Same(b, s.App.Workbooks("b.xlsx"))
            Assert.Equal({"x,1"}, Session.Rows(s.App.Workbooks.Open(Path.Combine(d, "a.xlsx")).ActiveSheet))
            ' c has both an .xlsx and a .csv, so neither is overwritten. Only a.csv and b.xlsx
            ' count toward the two conversions.
            Assert.Equal("old", File.ReadAllText(Path.Combine(d, "c.csv")))
            Assert.Equal({"已转换 2 个文件。"}, s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PicturesToPdfGivesAPageAnImage()
        Using s As New Session("a")
            Dim d = Folder("c.txt=x")
            Dim f = CType(s.Click("Button34"), ElmeRel.图片转PDF)
            f.Text1.Text = d
            ' A folder without images yields no PDF but still shows a message. That is one of the
            ' two messages counted at the end.
            Session.Press(f)
            Assert.False(File.Exists(Path.Combine(d, "图片.pdf")))
            Using p As New Bitmap(40, 20)
                p.Save(Path.Combine(d, "1.png"), Imaging.ImageFormat.Png)
                p.Save(Path.Combine(d, "2.jpg"), Imaging.ImageFormat.Jpeg)
            End Using
            Session.Press(f)
            ' One PNG and one JPEG give one page each. Import mode is enough to read the page
            ' count.
            Assert.Equal(2, PdfSharp.Pdf.IO.PdfReader.Open(Path.Combine(d, "图片.pdf"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
            Assert.Equal(2, s.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub InsertPicturesPutsEachNamedImageBesideItsCell()
        Using s As New Session("张三", "李四", "王五")
            Dim f = CType(s.Click("图片"), ElmeRel.插入图片)
            Session.Type(f, "Text1", "A", "Text2", Folder("张三.png=x", "王五.jpg=x", "李四.txt=x"))
            Session.Press(f)
            ' Names come from column A. 李四 has only a .txt file, so it gets no picture. Each
            ' picture sits at left 48, beside column A, with its top at its row: 0 for 张三 in row 1
            ' and 30 for 王五 in row 3.
            Assert.Equal({"48,0", "48,30"}, s.App.ActiveSheet.Shapes.Select(Function(p) p.Left & "," & p.Top))
        End Using
    End Sub
End Class
