Namespace ElmeRel
''' <summary>
''' Writes the .jpg and .png images of a folder into one PDF there, 图片.pdf, a page each.
''' </summary>
Public Class 图片转PDF
    Inherits Form

    Friend WithEvents Label1 As Label
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Button1 As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "图片文件夹", .Location = New Point(12, 15), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(90, 12), .Width = 220}
        Button1 = New Button With {.Text = "生成PDF", .Location = New Point(90, 45)}
        Controls.AddRange({Label1, Text1, Button1})
        Text = "图片转PDF"
        ClientSize = New Size(330, 80)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' GetFiles with two wildcards returns the top-level .jpg and .png files; a missing folder
        ' gives Nothing, which the next check catches.
        Dim pics = If(My.Computer.FileSystem.DirectoryExists(Text1.Text), My.Computer.FileSystem.GetFiles(Text1.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg", "*.png"), Nothing)
        If pics Is Nothing OrElse pics.Count = 0 Then MsgBox("文件夹里没有 jpg 或 png 图片！") : Exit Sub
        ' Pages follow the order in which GetFiles returned the files, one page for each image.
        Dim pdf As New PdfSharp.Pdf.PdfDocument
        For Each f In pics
            Dim img = PdfSharp.Drawing.XImage.FromFile(f)
            Dim page = pdf.AddPage()
            ' The page takes the image's size in points, so the image drawn at 0, 0 fills the
            ' whole page without scaling.
            page.Width = PdfSharp.Drawing.XUnit.FromPoint(img.PointWidth)
            page.Height = PdfSharp.Drawing.XUnit.FromPoint(img.PointHeight)
            ' Using disposes the drawing surface once the image is drawn on this page.
            Using g = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                g.DrawImage(img, 0, 0)
            End Using
        Next
        ' The PDF is written into the image folder itself, under the fixed name 图片.pdf.
        pdf.Save(IO.Path.Combine(Text1.Text, "图片.pdf"))
        MsgBox("已生成 图片.pdf")
    End Sub
End Class
End Namespace
