Imports System.IO
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' The list of gdtbMain (F5 preview, F6 print, F7 PDF, chosen by gintPrintType). One A4 page
''' layout in 1/100 inch serves all three: the printer through PrintDocument, the preview and the
''' PDF through pages drawn on bitmaps (so the preview needs no installed printer).
''' </summary>
Public Class mFrmRptPrint

    ''' <summary>
    ''' fncPage_Bitmap turns these hundredths of an inch into pixels as size * dpi \ 100. At 96 dpi
    ''' a page is 793 x 1122 pixels, and at the PDF's 150 dpi it is 1240 x 1753. The printer path
    ''' instead scales them to points.
    ''' </summary>
    Private Const mcintPageW As Integer = 827        ' A4 in 1/100 inch
    Private Const mcintPageH As Integer = 1169
    ''' <summary>
    ''' Shown sets the page count to the ceiling of rows / 48, with a minimum of 1. So 100 rows give
    ''' 3 pages, the last holding 4 rows. An empty gdtbMain still gives one page with the title and
    ''' captions.
    ''' </summary>
    Private Const mcintRows As Integer = 48          ' rows per page
    ''' <summary>
    ''' The caption row runs from 110 to 132 (row height plus 2). Detail row n starts at 132 + n *
    ''' 20, so the 48th row ends at 1092, inside the 1169 page height.
    ''' </summary>
    Private Const mcintTop As Integer = 110          ' top of the caption row
    Private Const mcintRowH As Integer = 20
    Private Const mcintPdfDpi As Integer = 150
    ''' <summary>
    ''' Eight edges bound seven columns: column i spans mintColX(i) to mintColX(i + 1). The first
    ''' and last edges (45 and 782) are the table frame. The index order must match mstrCol and the
    ''' seven captions.
    ''' </summary>
    Private ReadOnly mintColX() As Integer = {45, 105, 265, 375, 602, 662, 722, 782}
    ''' <summary>
    ''' Columns read from each gdtbMain row by name, in drawing order. Indexes 4 to 6 are formatted
    ''' with "#,##0", so those columns are expected to hold numbers.
    ''' </summary>
    Private ReadOnly mstrCol() As String = {"MAKER", "MNAME", "HINBAN", "HNAME", "OUKINS", "UKINS", "SAGAKU"}

    ''' <summary>
    ''' mintPages is computed once in Shown before anything is drawn. mintPage is the page the
    ''' preview shows, and during printing it is the next page to print.
    ''' </summary>
    Private mintPages As Integer
    Private mintPage As Integer
    ''' <summary>
    ''' Taken once in Shown, so every page and every preview redraw shows the same creation time.
    ''' </summary>
    Private mdtmPrint As Date

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Text = gHeaderTitle
        ' For print (2) and PDF (3) the form is fully transparent; Shown does the work and closes
        ' it, so only the preview (1) is ever seen.
        If gintPrintType <> 1 Then Me.Opacity = 0
    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        mdtmPrint = Now
        ' Integer row count divided by 48 goes through Double, so Ceiling rounds a partial page
        ' up: 49 rows give 2 pages.
        mintPages = Math.Max(1, CInt(Math.Ceiling(gdtbMain.Rows.Count / mcintRows)))
        Try
            Select Case gintPrintType
                Case 1
                    ' The preview leaves the form open for paging with the toolbar. Every other
                    ' type falls through to Close, including after an error has been shown in a
                    ' message box.
                    Call sub頁表示()
                    Exit Sub
                Case 2
                    ' Only when FrmH0553MT is open is the printer name replaced by its
                    ' fncCheckPrinter result for gstrPrinterNm; otherwise PrinterSettings keeps
                    ' its own printer.
                    For Each frm As Form In Application.OpenForms
                        If TypeOf frm Is FrmH0553MT Then
                            pdcMain.PrinterSettings.PrinterName = CType(frm, FrmH0553MT).fncCheckPrinter(gstrPrinterNm)
                        End If
                    Next
                    ' Paper must be set before Print, since PrintPage uses the page settings' hard
                    ' margins.
                    Call subA4_Set()
                    ' StandardPrintController prints without the status dialog that the default
                    ' PrintDocument controller shows.
                    pdcMain.PrintController = New StandardPrintController
                    pdcMain.Print()
                Case 3
                    ' The target file name is taken from gobjCommDB, which therefore has to be
                    ' assigned before a PDF run.
                    Call subPDF_Write(gobjCommDB.mstrCSV_Write_File_Name)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, gHeaderTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Close()
    End Sub

    ''' <summary>A4 portrait, the printer's own A4 entry when it has one.</summary>
    Private Sub subA4_Set()
        ' PaperSize takes hundredths of an inch, so the custom fallback is exactly A4. It is kept
        ' when the printer is not valid or lists no A4 entry. When several A4 entries exist, the
        ' last one wins.
        Dim psA4 As New PaperSize("A4", mcintPageW, mcintPageH)
        If pdcMain.PrinterSettings.IsValid Then
            For Each ps As PaperSize In pdcMain.PrinterSettings.PaperSizes
                If ps.Kind = PaperKind.A4 Then psA4 = ps
            Next
        End If
        pdcMain.DefaultPageSettings.PaperSize = psA4
        pdcMain.DefaultPageSettings.Landscape = False
        pdcMain.DocumentName = gHeaderTitle
    End Sub

#Region "プレビュー操作"
    ''' <summary>Shows page mintPage at screen size (96 dpi).</summary>
    Private Sub sub頁表示()
        ' Each page change builds a new bitmap, so the old one is disposed first to free its
        ' memory; FormClosed disposes the last one.
        If picMain.Image IsNot Nothing Then picMain.Image.Dispose()
        picMain.Image = fncPage_Bitmap(mintPage, 96)
        ' Each new page is shown from its top.
        pnlMain.AutoScrollPosition = New Point(0, 0)
        ' Shown 1-based: the second of three pages reads "2 / 3" with both buttons enabled.
        tslPage.Text = (mintPage + 1) & " / " & mintPages
        tsbPrev.Enabled = mintPage > 0
        tsbNext.Enabled = mintPage < mintPages - 1
    End Sub

    Private Sub tsbPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrev.Click
        ' Clamped so repeated clicks cannot step before the first or after the last page.
        mintPage = Math.Max(0, mintPage - 1)
        Call sub頁表示()
    End Sub

    Private Sub tsbNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNext.Click
        mintPage = Math.Min(mintPages - 1, mintPage + 1)
        Call sub頁表示()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub mFrmRptPrint_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If picMain.Image IsNot Nothing Then picMain.Image.Dispose()
    End Sub
#End Region

#Region "印刷・PDF"
    Private Sub pdcMain_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles pdcMain.BeginPrint
        ' Every print run starts from page 0, whatever page the preview last showed.
        mintPage = 0
    End Sub

    Private Sub pdcMain_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles pdcMain.PrintPage
        ' World unit 1/100 inch stated as points (Mono's printing places text right only so), and
        ' the origin moved from the printable corner back to the paper corner.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' 0.72 = 72 points per inch / 100, so one world unit is 1/100 inch. The page width of 827
        ' becomes 595.44 pt, the width of A4.
        e.Graphics.ScaleTransform(0.72F, 0.72F)
        ' The printer graphics origin is the corner of the printable area. Shifting it back by the
        ' hard margins (also in 1/100 inch) makes the layout land where the bitmaps put it.
        e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY)
        Call subPage_Draw(e.Graphics, mintPage)
        mintPage += 1
        ' With 3 pages, PrintPage runs for pages 0, 1 and 2, and then 3 < 3 stops the job.
        e.HasMorePages = mintPage < mintPages
    End Sub

    ''' <summary>
    ''' Each page is rasterised at 150 dpi, stored as PNG and stretched over a 210 x 297 mm PDF
    ''' page. The PDF therefore holds images, not text.
    ''' </summary>
    Private Sub subPDF_Write(ByVal strFile As String)
        Using doc As New PdfDocument
            For intP As Integer = 0 To mintPages - 1
                Using bmp As Bitmap = fncPage_Bitmap(intP, mcintPdfDpi), ms As New MemoryStream
                    bmp.Save(ms, Imaging.ImageFormat.Png)
                    ' The stream is rewound after the Save so that XImage reads the PNG from its
                    ' start.
                    ms.Position = 0
                    Dim page As PdfPage = doc.AddPage()
                    page.Width = XUnit.FromMillimeter(210)
                    page.Height = XUnit.FromMillimeter(297)
                    Using xg As XGraphics = XGraphics.FromPdfPage(page), img As XImage = XImage.FromStream(ms)
                        xg.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point)
                    End Using
                End Using
            Next
            ' Saved only after every page has been added; any exception goes to Shown's message
            ' box.
            doc.Save(strFile)
        End Using
    End Sub

    ''' <summary>Page intPage drawn on a white A4 bitmap of intDpi.</summary>
    Private Function fncPage_Bitmap(ByVal intPage As Integer, ByVal intDpi As Integer) As Bitmap
        ' Integer division truncates, for example 1169 * 96 \ 100 = 1122 pixel rows.
        Dim bmp As New Bitmap(mcintPageW * intDpi \ 100, mcintPageH * intDpi \ 100)
        bmp.SetResolution(intDpi, intDpi)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.PageUnit = GraphicsUnit.Pixel
            ' Pixel units scaled by dpi / 100 make one world unit 1/100 inch here too; at 150 dpi
            ' that is 1.5 pixels per unit. This lets subPage_Draw serve both paths unchanged.
            g.ScaleTransform(intDpi / 100.0F, intDpi / 100.0F)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            Call subPage_Draw(g, intPage)
        End Using
        Return bmp
    End Function
#End Region

#Region "頁描画"
    ''' <summary>Draws page intPage (0-based) in 1/100 inch from the paper corner.</summary>
    Private Sub subPage_Draw(ByVal g As Graphics, ByVal intPage As Integer)
        Dim strCap() As String
        With gudt帳票ヘッダー項目Data(1)
            ' The seven captions are Nm1 to Nm7 of header entry 1, in the same order as mstrCol.
            strCap = New String() {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4, .mstrHeaderNm5, .mstrHeaderNm6, .mstrHeaderNm7}
        End With
        Dim intL As Integer = mintColX(0)
        Dim intR As Integer = mintColX(mintColX.Length - 1)
        Dim intFirst As Integer = intPage * mcintRows
        ' Rows on this page: 48 except on the last page. With 100 rows, page index 2 starts at row
        ' 96 and gets min(48, 4) = 4. The Max with 0 keeps the empty one-page case at 0 rows.
        Dim intCnt As Integer = Math.Max(0, Math.Min(mcintRows, gdtbMain.Rows.Count - intFirst))
        ' Bottom of the frame: 132 + count * 20, for example 212 for 4 rows, so the frame closes
        ' under the last printed row.
        Dim intBottom As Integer = mcintTop + mcintRowH + 2 + intCnt * mcintRowH
        Dim intI As Integer
        Dim intY As Integer

        ' Sizes are in points; fncFont_Get converts them to world units so they scale with the
        ' page. All pens, fonts and the format are disposed when the page is done.
        Using fntT As Font = fncFont_Get(16, FontStyle.Bold), fnt As Font = fncFont_Get(9), _
              sf As New StringFormat(StringFormatFlags.NoWrap), pen As New Pen(Color.Black, 1), penL As New Pen(Color.Silver, 0.5F)
            sf.LineAlignment = StringAlignment.Center
            ' With NoWrap, text too long for its cell is cut with an ellipsis instead of spilling
            ' into the next column.
            sf.Trimming = StringTrimming.EllipsisCharacter

            sf.Alignment = StringAlignment.Center
            g.DrawString(gHeaderTitle, fntT, Brushes.Black, New RectangleF(0, 35, mcintPageW, 40), sf)
            sf.Alignment = StringAlignment.Far
            ' Page number and creation time are right-aligned to the table's right edge in
            ' 300-wide boxes, stacked above the caption row.
            g.DrawString("頁 " & (intPage + 1) & " / " & mintPages, fnt, Brushes.Black, New RectangleF(intR - 300, 66, 300, 18), sf)
            g.DrawString("作成日 " & mdtmPrint.ToString("yyyy/MM/dd HH:mm"), fnt, Brushes.Black, New RectangleF(intR - 300, 86, 300, 18), sf)

            ' Caption row
            g.FillRectangle(Brushes.Gainsboro, intL, mcintTop, intR - intL, mcintRowH + 2)
            sf.Alignment = StringAlignment.Center
            For intI = 0 To 6
                g.DrawString(Trim(strCap(intI)), fnt, Brushes.Black, New RectangleF(mintColX(intI), mcintTop, mintColX(intI + 1) - mintColX(intI), mcintRowH + 2), sf)
            Next

            ' Detail rows: names left, codes and amounts right
            For intRow As Integer = 0 To intCnt - 1
                Dim dr As DataRow = gdtbMain.Rows(intFirst + intRow)
                intY = mcintTop + mcintRowH + 2 + intRow * mcintRowH
                For intI = 0 To 6
                    Dim strVal As String
                    If intI >= 4 Then
                        ' Amounts are grouped with no decimals: 1234567 prints as 1,234,567.
                        strVal = Format(dr(mstrCol(intI)), "#,##0")
                    Else
                        strVal = CStr(dr(mstrCol(intI)))
                    End If
                    ' The same StringFormat is reused, so alignment is set again for every cell.
                    sf.Alignment = If(intI = 0 OrElse intI >= 4, StringAlignment.Far, StringAlignment.Near)
                    ' Text is inset 4 units on each side of the column edges.
                    g.DrawString(strVal, fnt, Brushes.Black, New RectangleF(mintColX(intI) + 4, intY, mintColX(intI + 1) - mintColX(intI) - 8, mcintRowH), sf)
                Next
                ' Thin silver rule under each detail row; the black frame drawn later covers the
                ' bottom one.
                g.DrawLine(penL, intL, intY + mcintRowH, intR, intY + mcintRowH)
            Next

            ' Frame and column lines
            g.DrawRectangle(pen, intL, mcintTop, intR - intL, intBottom - mcintTop)
            ' Separates the caption row from the details.
            g.DrawLine(pen, intL, mcintTop + mcintRowH + 2, intR, mcintTop + mcintRowH + 2)
            ' Only inner edges 1 to 6; the outer edges come from the rectangle above.
            For intI = 1 To 6
                g.DrawLine(pen, mintColX(intI), mcintTop, mintColX(intI), intBottom)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' IPAGothic when installed (Japanese on Linux), otherwise the default family. The size is
    ''' given in points; the font is in world units (1/100 inch), so it follows the page scale.
    ''' </summary>
    Private Function fncFont_Get(ByVal sngSize As Single, Optional ByVal style As FontStyle = FontStyle.Regular) As Font
        ' Scans all installed families on every call; subPage_Draw calls it twice per page.
        For Each ff As FontFamily In FontFamily.Families
            ' Points to 1/100 inch is size * 100 / 72: 9 pt gives 12.5 units and 16 pt about 22.2.
            If ff.Name = "IPAGothic" Then Return New Font(ff, sngSize * 100 / 72, style, GraphicsUnit.World)
        Next
        Return New Font(SystemFonts.DefaultFont.FontFamily, sngSize * 100 / 72, style, GraphicsUnit.World)
    End Function
#End Region

End Class
