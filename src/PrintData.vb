' Draws a multi-page printed report for one selected system using System.Drawing, one page per
' PrintPage event. PrintPagesCurrSystem reads the system's lens family to decide how many pages to
' print: one page for most families, two for enLT_MagX and three for enLT_Mivanex. It builds a
' fresh border pen and picks a font for each page, then passes the Graphics and margin rectangle
' to a page routine. Each page routine draws a border, a header, content sections and a footer.
' The sections share a running vertical offset sY, measured from the margin top and passed ByRef,
' so each section starts where the previous one ended. Most text goes through PrintText or
' PrintTextIntoBox, which create and dispose a font on every call.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module PrintData
    'Various print routines

    Private mszFont As String
    Private msFontSize As Single
    Private msFontSizeH1 As Single
    Private msFontSizeH2 As Single
    Private msFontSizeFoot As Single
    ''' <summary>
    ''' Extra vertical step that the part-row printers add to sY before drawing a row.
    ''' PrintTable4Col adds its own line height on top of this, so each row moves down by both
    ''' amounts.
    ''' </summary>
    Private msLineHght As Single

    ''' <summary>
    ''' Layout constants are offsets in Graphics page units, measured from the margin's left or top
    ''' edge. PrintText adds rectMargin.Left or rectMargin.Top to whatever offset it receives.
    ''' </summary>
    Private Const CNV_TO_INCH As Double = 100
    Private Const GAP_LEFT As Double = 25
    ''' <summary>
    ''' Height of the header box at the top of every page. PrintPage02MagX also subtracts it when it
    ''' works out where the drawing starts.
    ''' </summary>
    Private Const H1_HGT As Double = 100
    Private Const H1_TXT_LEFT As Double = 25
    Private Const H1_TXT_MID As Double = 300
    Private Const LOGO_RIGHT As Double = 25
    Private Const H2_TXT_LEFT As Double = 25
    Private Const H2_UNDER_SF As Double = 1.25
    Public Const PRINT_PIC_XY_RATIO As Double = 3
    Private Const PIC_HEIGHT As Double = 150
    ''' <summary>
    ''' Height of the footer box pinned to the bottom of the margin. Print6Notes subtracts it so the
    ''' notes box ends where the footer begins.
    ''' </summary>
    Private Const FOOT_HGT As Double = 120
    Private Const FOOT_TXT_LEFT As Double = 25
    Private Const SCHEM_RIGHT As Double = 10
    Private Const SCHEM_WIDTH As Double = 300
    ''' <summary>
    ''' The o2 pair is used for two-column rows, such as the Specifications section. The o3 set
    ''' places the four columns of PrintTable4Col at 25, 200, 400 and 450.
    ''' </summary>
    Private Const TXT_COL1o2_LEFT As Double = 25
    ''' <summary>
    ''' With the printer Graphics in its default hundredths-of-an-inch units, this places the value
    ''' column 2.3 × 100 = 230 units in from the margin.
    ''' </summary>
    Private Const TXT_COL2o2_LEFT As Double = 2.3 * CNV_TO_INCH
    ''' <summary>
    ''' Column for quantity and part number in the page-2 lists of both the enLT_MagX and
    ''' enLT_Mivanex families.
    ''' </summary>
    Private Const TXT_COL2o2_LEFT_magx As Double = 290
    Private Const TXT_COL1o3_LEFT As Double = 25
    Private Const TXT_COL2o3_LEFT As Short = 200
    Private Const TXT_COL3o3_LEFT As Double = 400
    Private Const TXT_COL4o3_LEFT As Double = 450
    ''' <summary>
    ''' Four columns of the Mivanex optics parts list: structure at 25, level at 100, description at
    ''' 225, and quantity plus part number at 450.
    ''' </summary>
    Private Const TXT_COL1oMivanex As Double = 25
    Private Const TXT_COL2oMivanex As Short = 100
    Private Const TXT_COL3oMivanex As Double = 225
    Private Const TXT_COL4oMivanex As Double = 450
    ''' <summary>
    ''' Gap added before section headings on page 1 and before each Mivanex page-2 sub-header.
    ''' </summary>
    Private Const SECT_GAP As Double = 45
    Private Const SECT_GAP_P2_MAGX As Double = 15
    Private Const SECT_GAP_P2_MIVANEX As Double = 45
    Private Const SMALL_GAP As Double = 20
    ''' <summary>
    ''' Added to the base font size. The page title uses +4 and section headings use +2, both in
    ''' bold.
    ''' </summary>
    Private Const H1_Font_INCR As Short = 4
    Private Const H2_Font_INCR As Short = 2
    Private Const POINTS_PER_INCH As Short = 72
    Private Const NORMAL As Short = 400
    Private Const BOLD As Short = 700
    ''' <summary>
    ''' Quantity column text for parts that are always supplied as a single item.
    ''' </summary>
    Private Const ONE_OFF As String = "1x"
    Private Const PAGE_ONE As Integer = 1
    Private Const PAGE_TWO As Integer = 2
    Private Const PAGE_THREE As Integer = 3
    ''' <summary>
    ''' SCHEM_BORDER shrinks the schematic box on every side. SCHEM_BOR_IN_Y insets the outermost x
    ''' positions of the schematic from that shrunk box.
    ''' </summary>
    Private Const SCHEM_BORDER As Double = 2.5
    Private Const SCHEM_BOR_IN_Y As Double = 7.5
    ''' <summary>
    ''' Quantity prefix for page-2 lists. For example, 2 formats to "2x   ", and the trailing spaces
    ''' separate it from the part number that follows.
    ''' </summary>
    Private Const FMT_QUANT As String = "0x   "

    ''' <summary>
    ''' Colour of the page border pen. The pale colour below fills the footer background.
    ''' </summary>
    Private mcolourRalvefen As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 143, 189, 53)
    Private mcolourRalvefenPale As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 232, 242, 210)

    Private Sub zPrintDataGridViewToExcel(ByVal DataGridView1 As System.Windows.Forms.DataGridView)
    End Sub

    ''' <summary>
    ''' Releases a COM object. Any exception from the release is swallowed, and the Finally block
    ''' forces a garbage collection whether or not the release succeeded.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

#Region "Separate printing into text objects & background rect objects"
#Region "PrintTextThenBackground"
    ''' <summary>
    ''' Draws text over a half-transparent white box sized to the text rather than to the whole
    ''' target, so the text stays readable over anything already drawn there. The box is centred
    ''' horizontally inside rectTrg and placed at its top or bottom edge.
    ''' </summary>
    Public Sub PrintTextThenBackground(ByVal objGraphics As System.Drawing.Graphics, _
                                       ByVal objFont As System.Drawing.Font, _
                                       ByVal szText As String, _
                                       ByVal rectTrg As System.Drawing.Rectangle, _
                                       ByVal stringFormat As System.Drawing.StringFormat, _
                                       ByVal bAlignTop As Boolean, _
                                       ByVal bOutlineRect As Boolean)

        Dim rectBG As Rectangle
        Dim brushBlack As Brush
        Dim penRectOutline As Pen
        Dim CompQSavePrev As Drawing2D.CompositingQuality
        Dim sizeTxt As SizeF
        Dim nTextWidth As Integer

        ' Inflating by zero just copies rectTrg. rectBG starts with the target's position and
        ' width, and the steps below then shrink it to fit the text.
        rectBG = Rectangle.Inflate(rectTrg, 0, 0)

        ' Two measurements are taken. The unwrapped width decides how narrow the box can be, and
        ' the height wrapped at the target width decides how tall it must be.
        sizeTxt = objGraphics.MeasureString(szText, objFont)
        rectBG.Height = PrintDimsOfTextInRect(objGraphics, objFont, szText, rectTrg.Width).Height
        ' A 1% margin keeps the last glyph inside the box. For example, a measured width of 198
        ' gives CInt(199.98) = 200.
        nTextWidth = CInt((sizeTxt.Width * 1.01))
        If rectBG.Width > nTextWidth Then
            ' Centres the narrower box. With rectTrg at X=100 and width 300, and nTextWidth 200, X
            ' moves by 50 to 150 and the width becomes 200. Text wider than the target keeps the
            ' full target width.
            rectBG.X += (rectBG.Width - nTextWidth) / 2
            rectBG.Width = nTextWidth
        End If

        If (Not bAlignTop) Then
            ' Bottom alignment keeps the box's lower edge on rectTrg.Bottom. The box grows upwards
            ' by the wrapped text height.
            rectBG.Y = rectTrg.Bottom - rectBG.Height
        End If

        ' The outline is drawn before the translucent fill, so the fill partly lightens it.
        If (bOutlineRect) Then
            penRectOutline = New Pen(Color.Black, 1)
            objGraphics.DrawRectangle(penRectOutline, rectBG)
            penRectOutline.Dispose()
        End If

        ' Despite the variable name, this is white at alpha 128, which lets the content underneath
        ' show through.
        brushBlack = New SolidBrush(Color.FromArgb(128, 255, 255, 255)) '(50% is 128)

        ' The caller's compositing quality is saved and put back after the fill and text, so later
        ' drawing on the same Graphics is not affected.
        CompQSavePrev = objGraphics.CompositingQuality
        objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        objGraphics.FillRectangle(brushBlack, rectBG)
        ' Sets NoClip on the StringFormat the caller passed in. The flag stays on that object
        ' after this call returns.
        stringFormat.FormatFlags = stringFormat.FormatFlags Or StringFormatFlags.NoClip
        objGraphics.DrawString(szText, objFont, Brushes.Black, rectBG, stringFormat)

        objGraphics.CompositingQuality = CompQSavePrev
        brushBlack.Dispose()
    End Sub
#End Region

#Region "PrintDimsOfTextInRect"
    ''' <summary>
    ''' Measures szText wrapped at nTrgWidth, so the returned height covers every wrapped line.
    ''' PrintTextThenBackground uses that height for its background box.
    ''' </summary>
    Private Function PrintDimsOfTextInRect(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal szText As String, ByVal nTrgWidth As Integer) As SizeF

        Dim sizeTxt As SizeF

        sizeTxt = objGraphics.MeasureString(szText, objFont, nTrgWidth)

        Return sizeTxt 'Return string size to allow background rect to be given same dimensions in pixels

    End Function
#End Region

#End Region

#Region "PrintPagesCurrSystem"
    ''' <summary>
    ''' Handles one PrintPage event. The caller passes the page counter, starting at 1, and this
    ''' method advances it. For enLT_MagX, the first call prints page 1 and sets HasMorePages True
    ''' with the counter at 2; the second call prints page 2, sets HasMorePages False and leaves the
    ''' counter at 3.
    ''' </summary>
    Public Sub PrintPagesCurrSystem(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                    ByRef lSystem As Integer, _
                                    ByRef nPageToPrint As Integer)

        Dim objGraphics As Graphics
        Dim rectMargin As Rectangle
        Dim szFont As String
        Dim szPageNos As String
        Dim sFontSize As Single
        Dim nLensType As ValteLixConsts.CyneTiaLensType 'Shortcut - get only once
        Dim bMultiPage As Boolean
        Dim penBorder As Pen

        objGraphics = e.Graphics
        ' Mono's printer surface places text and sizes fonts unscaled in Display units; points at 0.72 match Windows.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            objGraphics.PageUnit = GraphicsUnit.Point
            objGraphics.ResetTransform()
            objGraphics.ScaleTransform(0.72F, 0.72F)
        End If
        rectMargin = e.MarginBounds

        ' Arial is the fallback font name. FontSetup replaces it with Lucida Sans when that family
        ' can be created. The size of 8 is passed ByVal and stays 8 here.
        szFont = "Arial"
        sFontSize = 8

        ' Only a placeholder. PenBorderSetup assigns a new pen to this variable ByRef before
        ' anything is drawn.
        penBorder = Pens.AliceBlue
        bMultiPage = False
        szPageNos = ""

        ' The lens family is read once. It decides both the page count and which page routine
        ' runs.
        nLensType = Systems.GetSysDataLensFamily(lSystem)

        ' enLT_MagX prints 2 pages and enLT_Mivanex prints 3. Every other family prints a single
        ' page with no page label, since an empty szPageNos makes Print1Header skip the
        ' number.
        Select Case nLensType
            Case ValteLixConsts.CyneTiaLensType.enLT_MagX
                bMultiPage = True
                szPageNos = "Page " & nPageToPrint & " of 2"

            Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                bMultiPage = True
                szPageNos = "Page " & nPageToPrint & " of 3"
        End Select

        ' A new pen is created on every call, because each page disposes its pen once that page is
        ' drawn.
        PenBorderSetup(penBorder)
        FontSetup(szFont, sFontSize)

        ' Any page number other than 1 to 3 draws nothing and leaves HasMorePages at its
        ' default of False, which ends the job. Page 2 draws nothing for a family other than
        ' enLT_MagX or enLT_Mivanex.
        Select Case nPageToPrint
            Case 1
                PrintPage01Main(objGraphics, rectMargin, lSystem, nLensType, szFont, sFontSize, penBorder, szPageNos)
                ' The page routine has finished with the pen, so it is disposed here before the
                ' next event creates a new one.
                PenDispose(penBorder) 'Last use of border
                If (Not bMultiPage) Then
                    e.HasMorePages = False
                Else
                    e.HasMorePages = True
                End If
            Case 2
                Select Case nLensType
                    Case ValteLixConsts.CyneTiaLensType.enLT_MagX
                        PrintPage02MagX(objGraphics, rectMargin, lSystem, szFont, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder) 'Last use of border
                        e.HasMorePages = False
                    Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                        PrintPage02Mivanex(objGraphics, rectMargin, lSystem, szFont, sFontSize, penBorder, szPageNos)
                        PenDispose(penBorder) 'Last use of border
                        e.HasMorePages = True
                End Select
            Case 3
                PrintPage03Mivanex(objGraphics, rectMargin, lSystem, szFont, sFontSize, penBorder, szPageNos)
                PenDispose(penBorder) 'Last use of border
                e.HasMorePages = False
        End Select

        ' Advanced after every event, including one that drew nothing, so the caller's next event
        ' asks for the following page.
        nPageToPrint += 1 '(Used to increment from calling procedure)

    End Sub

#Region "Pen Border And Font Setup, dispose of pen when no longer used, so new style used on new page"
    ''' <summary>
    ''' Assigned ByRef, so the caller's variable ends up holding this new 3-wide pen. The bevel join
    ''' keeps the corners of the margin and header rectangles flat instead of pointed.
    ''' </summary>
    Private Sub PenBorderSetup(ByRef penBorder As System.Drawing.Pen)
        penBorder = New Pen(mcolourRalvefen, 3)
        penBorder.LineJoin = Drawing2D.LineJoin.Bevel
    End Sub

    ''' <summary>
    ''' Tries to create Lucida Sans. When a family is not installed, GDI+ substitutes another font
    ''' and the Font reports that font's name. So szFontName changes only when the name matches;
    ''' otherwise the caller's name is kept. The size argument is ByVal and is overwritten only
    ''' locally.
    ''' </summary>
    Private Sub FontSetup(ByRef szFontName As String, ByVal sFontSize As Single)
        Dim szFontReqd As String
        szFontReqd = "Lucida Sans"
        sFontSize = 8
        Dim fontLucidaSans As New System.Drawing.Font(szFontReqd, sFontSize,
                                  FontStyle.Regular, GraphicsUnit.Pixel)
        If (fontLucidaSans.Name = szFontReqd) Then
            szFontName = szFontReqd
        End If
        fontLucidaSans.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes the page's border pen. The caller's variable still points at the disposed pen
    ''' afterwards.
    ''' </summary>
    Private Sub PenDispose(ByRef borderPen As System.Drawing.Pen)
        borderPen.Dispose()
    End Sub

#End Region

#Region "Print1 Header, 2 Specs, 3 Options, 4 Details, 5 Layout, 6 Notes, 7 Footer"

#Region "Page One and two and three"

    ''' <summary>
    ''' Front page, drawn top to bottom: border, header, specifications with schematic, the
    ''' proposed-system parts and figures, project notes, and footer. Each section reads and
    ''' advances the shared sY.
    ''' </summary>
    Private Sub PrintPage01Main(ByVal objGraphics As System.Drawing.Graphics, _
                                ByVal rectMargin As System.Drawing.Rectangle, _
                                ByRef lSystem As Integer, _
                                ByVal nLensType As ValteLixConsts.CyneTiaLensType, _
                                ByVal szFontName As String, _
                                ByVal sFontSize As Single, _
                                ByVal penBorder As System.Drawing.Pen, _
                                ByVal szPageNos As String)

        ' sY is relative to the margin top. Print2Specs resets it to 120 anyway, so the header's
        ' final value does not affect the sections below it.
        Dim sY As Single = 0

        Print0Border(objGraphics, rectMargin, penBorder)              'Print rect around margin
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 1, szPageNos, nLensType)             'Header with date and logo
        Print2Specs(objGraphics, penBorder, rectMargin, szFontName, sFontSize, sY, nLensType)
        Print4Details(objGraphics, penBorder, rectMargin, szFontName, sFontSize, sY, lSystem, nLensType)
        ' The flag only tells Print6Notes whether the family is enLT_Mivanex.
        If (nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex) Then
            Print6Notes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, True)
        Else
            Print6Notes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, False)
        End If
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)
    End Sub

    ''' <summary>
    ''' MagX page 2: border and header, the parts lists, then the system drawing placed below the
    ''' lists, then the footer.
    ''' </summary>
    Private Sub PrintPage02MagX(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As System.Drawing.Rectangle, ByRef lSystem As Integer, ByVal szFontName As String, ByVal sFontSize As Single, ByVal penBorder As System.Drawing.Pen, ByVal szPageNos As String)
        Dim nY As Integer

        Dim sY As Single = 0

        Print0Border(objGraphics, rectMargin, penBorder)              'Print rect around margin
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 2, szPageNos, ValteLixConsts.CyneTiaLensType.enLT_MagX)             'Header with date and logo
        PrintPage02ConfigMagX(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)
        ' Converts the end of the lists into an absolute y for the drawing. With margin top 100
        ' and sY 400 this gives 100 + 400 + 15 − 100 = 415.
        nY = CInt(rectMargin.Top + sY + SECT_GAP_P2_MAGX - H1_HGT)
        SystemMagXConfiguration.MagX_PrintDrawSystem(objGraphics, _
                                                     penBorder, rectMargin, _
                                                     lSystem, _
                                                     nY, 120, 25)
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)
    End Sub

    ''' <summary>
    ''' Mivanex page 2 is a set of parts lists grouped into sub-systems. Its sections start from the
    ''' sY the header left behind.
    ''' </summary>
    Private Sub PrintPage02Mivanex(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As System.Drawing.Rectangle, ByRef lSystem As Integer, ByVal szFontName As String, ByVal sFontSize As Single, ByVal penBorder As System.Drawing.Pen, ByVal szPageNos As String)
        Dim sY As Single = 0

        Print0Border(objGraphics, rectMargin, penBorder)              'Print rect around margin
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 2, szPageNos, ValteLixConsts.CyneTiaLensType.enLT_Mivanex)             'Header with date and logo
        PrintPage02ConfigMivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Mivanex page 3 is the system drawing only, between the header and the footer.
    ''' </summary>
    Private Sub PrintPage03Mivanex(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As System.Drawing.Rectangle, ByRef lSystem As Integer, ByVal szFontName As String, ByVal sFontSize As Single, ByVal penBorder As System.Drawing.Pen, ByVal szPageNos As String)
        Dim sY As Single = 0

        Print0Border(objGraphics, rectMargin, penBorder)              'Print rect around margin
        Print1Header(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY, 3, szPageNos, ValteLixConsts.CyneTiaLensType.enLT_Mivanex)             'Header with date and logo
        PrintPage03ConfigMivanex(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY)
        Print7Footer(objGraphics, rectMargin, szFontName, sFontSize, penBorder, sY)

    End Sub

    ''' <summary>
    ''' Outlines the whole margin rectangle with the border pen, so the header and footer boxes
    ''' share its outer edges.
    ''' </summary>
    Private Sub Print0Border(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As System.Drawing.Rectangle, ByVal penBorder As System.Drawing.Pen)
        objGraphics.DrawRectangle(penBorder, rectMargin)
    End Sub

    ''' <summary>
    ''' Draws the header box at the top of the margin. Text runs down its left side: title, date and
    ''' time, optional designer. The logo sits at its right edge. On page 2 a centred heading names
    ''' the family. A page label is printed right-aligned on the same row as the designer line.
    ''' </summary>
    Private Sub Print1Header(ByVal objGraphics As System.Drawing.Graphics, ByVal rectMargin As System.Drawing.Rectangle, ByVal szFontName As String, ByVal sFontSize As Single, ByVal penBorder As System.Drawing.Pen, ByRef sY As Single, ByVal nPage As Integer, ByVal szPageNos As String, ByVal nLensType As ValteLixConsts.CyneTiaLensType)
        Dim objApp As New CSApplication
        Dim rectLogo As System.Drawing.Rectangle
        Dim sLogoTop As Single
        Dim nHgtText As Integer
        Dim szHead As String
        Dim fontStyle As Drawing.FontStyle = FontStyle.Regular

        'HEADER BOX AND CONTENT
        Dim rectHeader As System.Drawing.Rectangle
        ' The header spans the full margin width and is H1_HGT tall, starting at the margin top.
        rectHeader = rectMargin
        rectHeader.Height = H1_HGT
        PrintRect(objGraphics, rectHeader, penBorder)

        'HEADER LOGO
        sLogoTop = sY + 25.0
        ' The title starts a third of the way down the box. With sY at 0 this is 100 / 3 ≈ 33.3.
        sY += H1_HGT / 3

        'HEADER TITLE
        Dim sFoot As Single
        Dim sX As Single
        Dim Y As Single

        Y = sY

        ' The title is bold at the base size + 4. Its returned line height spaces the date line
        ' below it.
        nHgtText = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H1_Font_INCR, FontStyle.Bold, H1_TXT_LEFT, Y, StringAlignment.Near, "ValteLix " & objApp.Version)

        ' Only page 2 gets a centred heading. Its box is centred on x = 300, and any family other
        ' than enLT_MagX or enLT_Mivanex gets an empty string.
        If (nPage = 2) Then
            szHead = ""
            Select Case nLensType
                Case ValteLixConsts.CyneTiaLensType.enLT_MagX
                    szHead = "mag.X configuration data"
                Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                    szHead = "Mivanex configuration data"
            End Select
            PrintText(objGraphics, rectMargin, szFontName, sFontSize + H1_Font_INCR, FontStyle.Bold, H1_TXT_MID, Y, StringAlignment.Center, szHead)
        End If

        'HEADER SUBTITLE (date and time)
        Dim szMyLine As String

        ' Produces the weekday, month name, day, four-digit year and 12-hour time with an AM/PM
        ' marker.
        szMyLine = VB6.Format(Now, "dddd, mmmm dd, yyyy hh:mm AM/PM")
        ' The extra 0.2 adds a small gap between rows. The y passed to PrintText is rounded to
        ' whole units.
        sY = sY + nHgtText + 0.2
        nHgtText = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, H1_TXT_LEFT, sY, StringAlignment.Near, szMyLine)

        'HEADER SUBSUBTITLE - user name
        sY = sY + nHgtText + 0.2
        ' The designer line is printed only when the stored name is not blank. Either way sY stays
        ' at this row, so the page label uses it too.
        If (Trim(INICode.GetProjectDesigner()) <> "") Then
            szMyLine = "Designer: " & INICode.GetProjectDesigner()
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, H1_TXT_LEFT, sY, StringAlignment.Near, szMyLine)
        End If

        ' Remembers the third header row, where the page label is drawn.
        sFoot = sY

        'LOGO INTO BOX
        rectLogo = rectMargin
        ' The logo is fixed at 50 high, and its width follows the picture box's aspect ratio. A
        ' 200×100 picture box gives a logo 100 wide.
        With frmMain.picLogoPrint
            rectLogo.Height = 50
            rectLogo.Width = rectLogo.Height * .Width / .Height
        End With
        ' Right-aligns the logo inside the margin, 25 units from the right edge.
        rectLogo.X += rectMargin.Width - rectLogo.Width - LOGO_RIGHT
        rectLogo.Y += sLogoTop
        objGraphics.DrawImage(frmMain.picLogoPrint.Image, rectLogo)

        'PAGE NUMBER
        If (Trim(szPageNos) <> "") Then
            sX = rectMargin.Width - H1_TXT_LEFT
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sX, sFoot, StringAlignment.Far, szPageNos)
        End If

    End Sub

#Region "Front Page 2 Specs, 3 Options , 4 Details, 5 Layout, 6 Notes"

    ''' <summary>
    ''' Draws the Specifications section. Label-value rows sit in two columns on the left, and a
    ''' schematic picture is drawn to the right with its top level with the heading.
    ''' </summary>
    Private Sub Print2Specs(ByVal objGraphics As System.Drawing.Graphics, _
                            ByVal objPen As System.Drawing.Pen, _
                            ByVal rectMargin As System.Drawing.Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single, _
                            ByVal nLensType As ValteLixConsts.CyneTiaLensType)

        Dim sObjectDim As Single
        Dim sObjectDim2 As Single
        Dim sHeightTextLine As Integer = 0
        Dim szSpecString As String
        Dim szAdapter As String
        Dim szBuffer As String = ""
        Dim szBuffer2 As String = ""
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim sSideBySideY As Single
        Dim rectSchematic As System.Drawing.Rectangle

        ' The section always starts 120 units below the margin top, just under the header box,
        ' whatever the header left in sY.
        sY = 120

        sHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, TXT_COL1o3_LEFT, sY, StringAlignment.Near, "Specifications")

        sSideBySideY = sY

        ' The schematic is 300 wide with its right edge 10 units inside the margin. Its height
        ' follows the aspect ratio of the on-screen schematic picture box.
        rectSchematic = rectMargin
        rectSchematic.X += rectMargin.Width - SCHEM_WIDTH - SCHEM_RIGHT
        rectSchematic.Y = rectMargin.Top + sSideBySideY 'Schematic has same top as text
        rectSchematic.Width = SCHEM_WIDTH
        With frmMain.picSchematicSimple
            rectSchematic.Height = rectSchematic.Width * .Height / .Width
        End With

        If (nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex) Then
            rectSchematic.Height = rectSchematic.Height * 4 / 5 'As next line of references is cut off do omit
        End If

        Print2SpecsSchematic(objGraphics, rectSchematic, nLensType)

        ' The heading is taller than a data row, so the first data row is placed 1.25 of the
        ' heading's height below it.
        sY = sY + sHeightTextLine * H2_UNDER_SF

        ' Type 0 is labelled F.W.D and any other type T.W.D. The label is appended after the
        ' conjugate-type name on the same row.
        If (Requirements.ReqsGetSpecCongType() = 0) Then
            szBuffer2 = "F.W.D"
        Else
            szBuffer2 = "T.W.D."
        End If

        ' This row's height sets the step between the following specification rows.
        sHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, StringAlignment.Near, ValteLixConsts.GetNameSpecObjCong(Requirements.ReqsGetSpecCongType()) & " - " & szBuffer2)

        PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, StringAlignment.Near, VB6.Format(Requirements.ReqsGetSpecCongVal(), "0.0") & "mm")

        sY = sY + sHeightTextLine

        ' Object type 0 shows a converted object size in millimetres. Any other type shows a
        ' magnification.
        If (Requirements.ReqsGetSpecObjType() = 0) Then

            szBuffer = ValteLixConsts.GetNameSpecObjSizeDim(Requirements.ReqsGetSpecObjSizeDim())

            ' The stored value goes through CnvHalfHeightToDispSize before it is printed, so it is
            ' shown on the display scale rather than as stored.
            sObjectDim = Calcs.CnvHalfHeightToDispSize((Requirements.ReqsGetSpecObjSizeVal()))
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, StringAlignment.Near, "Object " & szBuffer)
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, StringAlignment.Near, VB6.Format(sObjectDim, "0.0") & "mm")

        Else
            sObjectDim = Requirements.ReqsGetSpecObjSize_Mag()
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, StringAlignment.Near, "Magnification ")
            ' For example, 2.5 prints as "2.50x" and 1.23456 as "1.23456x".
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, StringAlignment.Near, VB6.Format(sObjectDim, "0.00###x"))
        End If

        sY = sY + sHeightTextLine

        ' Overwrites sObjectDim, so from here on it holds the first sensor dimension rather than
        ' the object size.
        getSensorDims(sObjectDim, sObjectDim2)

        If Requirements.ReqsGetSpecImgSizeType() <> 0 Then

            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, _
                      StringAlignment.Near, "Sensor (" & _
                      ValteLixConsts.GetNameSpecImgSize(Requirements.ReqsGetSpecImgSizeType()) & ")")

            ' Prints width by height. For example, 8.8 and 6.6 give "8.8x6.6mm".
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, _
                      StringAlignment.Near, _
                      VB6.Format(sObjectDim, "0.0x") & VB6.Format(sObjectDim2, "0.0") & "mm")

        Else
            If Not Requirements.ReqsGetSpecImgIsLineScan() Then

                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, _
                          StringAlignment.Near, "Sensor (" & _
                          ValteLixConsts.GetNameSpecImgSize(Requirements.ReqsGetSpecImgSizeType()) & ")")

                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, _
                          StringAlignment.Near, _
                          VB6.Format(sObjectDim, "0.0x") & VB6.Format(sObjectDim2, "0.0") & "mm")
            Else

                ' A line sensor has only one dimension, so only sObjectDim is printed.
                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, _
                          StringAlignment.Near, "LineSensor ")

                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, _
                          StringAlignment.Near, VB6.Format(sObjectDim, "0.0") & "mm")
            End If
        End If

        sY = sY + sHeightTextLine

        szSpecString = "Adapter"

        ' enLT_Mivanex adapters are listed on page 2, so here the label points there and the
        ' value is left blank.
        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szSpecString += " Mivanex: see page 2"
        End If

        PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, _
                  StringAlignment.Near, szSpecString)

        ' The adapter name is looked up, but it is blanked for enLT_Mivanex in the next step.
        szAdapter = ValteLixConsts.GetCameraAdapterName(Requirements.ReqsGetLINOCameraAdapter())

        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szAdapter = ""
        End If

        PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, _
                  StringAlignment.Near, szAdapter)

        ' The CBD row exists only for the other families. For enLT_Mivanex, sY is left on the
        ' adapter row, and the next section adds its own gap from there.
        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            sY = sY + sHeightTextLine

            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o3_LEFT, sY, _
                      StringAlignment.Near, "CBD")

            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT, sY, _
                      StringAlignment.Near, VB6.Format(ValteLixConsts.GetCameraBodyLen(), "0.0") & "mm")

        End If
    End Sub

    ''' <summary>
    ''' Draws a labelled side-view diagram inside rectSchematic: object on the left, lens block in
    ''' the middle, image on the right. F.W.D and F.F.D dimension arrows run along the top.
    ''' Positions come from the 7-entry arrays nXLHS and nY, which are worked out first from the box
    ''' size and the label size.
    ''' </summary>
    Private Sub Print2SpecsSchematic(ByVal objGraphics As System.Drawing.Graphics, _
                                     ByVal rectSchematic As System.Drawing.Rectangle, _
                                     ByVal nLensType As ValteLixConsts.CyneTiaLensType)

        Dim penBlack As System.Drawing.Pen
        Dim nYTO As Integer
        Dim nYTOo2 As Integer
        Dim nYTOo3 As Integer
        Dim nYTOo4 As Integer
        Dim nXLHS(6) As Integer 'Contains centreline and left,right edges of focus block
        Dim nY(6) As Integer 'Top and bottom and axis line to be measured in schematic box
        Dim nColour As Integer
        Dim fontFFD As System.Drawing.Font
        Dim sizeFFD As SizeF
        Dim nHeightText As Integer
        Dim rectTable2 As Rectangle
        Dim nCol As System.Drawing.Color
        Dim brushFillLens As Brush = Brushes.Bisque
        Dim nBlockHeight As Integer

        ' The pen is created at width 3, and its width is changed later for the lens outline. Both
        ' the pen and the label font are disposed at the end.
        penBlack = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
        fontFFD = New Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        ' The width of " Object " sets the side columns for the Object and Image labels. Its
        ' height sets the two label rows at the top.
        sizeFFD = objGraphics.MeasureString(" Object ", fontFFD)

        ' Shrinks the box on every side by SCHEM_BORDER, rounded to a whole unit, so lines stay
        ' off its edge.
        rectTable2 = Rectangle.Inflate(rectSchematic, -SCHEM_BORDER, -SCHEM_BORDER)

        'FIRST DEFINE Y ZONES (AND RATIOS AT WHICH DIM LINES APPEAR)
        nHeightText = CInt((rectTable2.Height) - (2 * sizeFFD.Height))
        nYTO = CInt(0.5 * nHeightText) 'Height of object output.
        nYTOo3 = CInt((nYTO * 1 / 3)) 'Dim line ratios
        nYTOo4 = CInt((nYTO * 2 / 3))
        nYTOo2 = CInt((0.25 * nHeightText))

        'Define horizontal zones
        nXLHS(0) = CInt(rectTable2.Left + SCHEM_BOR_IN_Y)
        nXLHS(6) = CInt(rectTable2.Right - SCHEM_BOR_IN_Y)
        Dim nWWF As Integer 'WWF stands for working wd field
        nWWF = nXLHS(6) - nXLHS(0)
        nXLHS(1) = CInt(nXLHS(0) + sizeFFD.Width)
        nXLHS(5) = CInt(nXLHS(6) - sizeFFD.Width)
        Dim nSchWDF As Integer
        nSchWDF = nXLHS(5) - nXLHS(1)
        nXLHS(2) = CInt(nXLHS(1) + nSchWDF * 2 / 5)
        nXLHS(4) = CInt(nXLHS(5) - nSchWDF * 2 / 5)
        Dim nLensWDF As Integer
        nLensWDF = nXLHS(4) - nXLHS(2)
        nXLHS(3) = CInt(nXLHS(2) + nLensWDF * 3 / 4)

        'Define specific vertical positions for main graphics
        nY(0) = rectTable2.Top
        nY(1) = CInt(nY(0) + sizeFFD.Height)
        nY(2) = CInt(nY(1) + sizeFFD.Height)
        'Given top and bottom if top is nYTO then bottom is a further nYTO on from that
        nY(4) = nY(2) + nYTO
        nY(3) = nY(4) - nYTOo4
        nY(5) = nY(4) + nYTOo4
        nY(6) = nY(4) + nYTO

        Dim rectFFDebug As Rectangle

        rectFFDebug = New Rectangle(nXLHS(1), nY(0), nXLHS(2) - nXLHS(1), nY(1))
        ' The F.W.D label sits in the top row above the span from the object line to the lens
        ' front.
        PrintTextIntoBox(objGraphics, rectFFDebug, "Arial", 7, FontStyle.Regular, System.Drawing.StringAlignment.Center, "F.W.D")

        ' Double-headed dimension arrow for the working distance, on the second row.
        PrintLineEC(objGraphics, nXLHS(1), nY(1), nXLHS(2), nY(1), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashStyle.Solid, Color.Black, 2)

        ' Short dotted ticks mark the object's top and bottom edges, out to the Object label
        ' column.
        PrintLineEC(objGraphics, nXLHS(0), nY(2), nXLHS(1), nY(2), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(0), nY(6), nXLHS(1), nY(6), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)

        rectFFDebug = New Rectangle(nXLHS(3), nY(0), nXLHS(5) - nXLHS(3), nY(1))
        PrintTextIntoBox(objGraphics, rectFFDebug, "Arial", 7, FontStyle.Regular, System.Drawing.StringAlignment.Center, "F.F.D")

        PrintLineEC(objGraphics, nXLHS(3), nY(1), nXLHS(5), nY(1), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashStyle.Solid, Color.Black, 2)

        PrintLineEC(objGraphics, nXLHS(5), nY(2), nXLHS(6), nY(2), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(5), nY(6), nXLHS(6), nY(6), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)

        ' Dashed optical axis from the object line to the image line.
        PrintLineEC(objGraphics, nXLHS(1), nY(4), nXLHS(5), nY(4), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dash, Color.Black, 1)

        'Print object and image text
        Dim rectTextOnAxis As Rectangle
        Dim sTextHOnCenterline As Integer

        ' Vertically centres the Object and Image labels on the axis.
        sTextHOnCenterline = nY(4) - sizeFFD.Height / 2

        rectTextOnAxis = New Rectangle(nXLHS(0), sTextHOnCenterline, nXLHS(1) - nXLHS(0), sTextHOnCenterline)
        PrintTextIntoBox(objGraphics, rectTextOnAxis, "Arial", 7, FontStyle.Regular, StringAlignment.Near, "Object")
        rectTextOnAxis = New Rectangle(nXLHS(5), sTextHOnCenterline, nXLHS(6) - nXLHS(5), sTextHOnCenterline)
        PrintTextIntoBox(objGraphics, rectTextOnAxis, "Arial", 7, FontStyle.Regular, StringAlignment.Far, "Image")

        ' Dotted arrows come in from the object's edges and stop a third of nYTO short of nY(3)
        ' and nY(5), leaving room for the label on the axis.
        PrintLineEC(objGraphics, nXLHS(0), nY(2), nXLHS(0), (nY(3) + nYTOo3), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(0), nY(6), nXLHS(0), (nY(5) - nYTOo3), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)

        ' Solid double arrows at x1 and x5 show the full object height and the full image height.
        PrintLineEC(objGraphics, nXLHS(1), nY(2), nXLHS(1), nY(6), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashStyle.Solid, Color.Black, 2)
        PrintLineEC(objGraphics, nXLHS(5), nY(2), nXLHS(5), nY(6), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashStyle.Solid, Color.Black, 2)

        PrintLineEC(objGraphics, nXLHS(6), nY(2), nXLHS(6), (nY(3) + nYTOo3), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(6), nY(6), nXLHS(6), (nY(5) - nYTOo3), Drawing2D.LineCap.ArrowAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)

        'CONSTRUCTION LINES
        PrintLineEC(objGraphics, nXLHS(1), CInt(nY(1) - SCHEM_BORDER), nXLHS(1), nY(2), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(2), CInt(nY(1) - SCHEM_BORDER), nXLHS(2), nY(3), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(3), CInt(nY(1) - SCHEM_BORDER), nXLHS(3), nY(3), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)
        PrintLineEC(objGraphics, nXLHS(5), CInt(nY(1) - SCHEM_BORDER), nXLHS(5), nY(2), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Dot, Color.Black, 1)

        'Ray lines from the object and to the image
        nColour = 1
        nCol = Color.Gray
        PrintLineEC(objGraphics, nXLHS(1), nY(2), nXLHS(2), nY(4), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Solid, nCol, nColour)
        PrintLineEC(objGraphics, nXLHS(1), nY(6), nXLHS(2), nY(4), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Solid, nCol, nColour)
        PrintLineEC(objGraphics, nXLHS(4), nY(4), nXLHS(5), nY(2), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Solid, nCol, nColour)
        PrintLineEC(objGraphics, nXLHS(4), nY(4), nXLHS(5), nY(6), Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.NoAnchor, Drawing2D.DashStyle.Solid, nCol, nColour)

        'LENS
        penBlack.LineJoin = Drawing2D.LineJoin.Round
        penBlack.Width = 2

        Dim rectLensMain As System.Drawing.Rectangle
        Dim nX2Lens As Integer
        Dim nZFace As Integer
        Dim nZFaceToShadow As Integer
        Dim nLensWidth As Integer
        Dim nLensHeight As Integer

        ' With x2=130, x3=160 and x4=170 as in the example: the main block and the flange are each
        ' 10 wide (x4 − x3), centred on the axis and 2 × nYTOo2 tall. The face covers nY(3) to
        ' nY(5), so it is taller than the main block.
        nX2Lens = nXLHS(2)
        nZFace = nXLHS(3) - nXLHS(2)
        nZFaceToShadow = nXLHS(4) - nXLHS(3)
        nLensWidth = nZFaceToShadow
        nLensHeight = nY(5) - nY(3)
        nBlockHeight = 2 * nYTOo2
        rectLensMain = New Rectangle(nXLHS(2), nY(4) - nYTOo2, nLensWidth, nBlockHeight)

        ' For enLT_Mivanex and enLT_MagX the shadow face starts after the main block instead of
        ' under it. With x2=100, x3=130, x4=140 the face spans 100..130 normally and 110..130
        ' for these families.
        If (nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Or nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX) Then
            nX2Lens += nLensWidth
            nZFace -= nLensWidth
        End If

        Dim rectLensShadowFace As Rectangle
        rectLensShadowFace = New Rectangle(nX2Lens, nY(3), nZFace, nLensHeight)
        Dim rectLensFlangeShadow As Rectangle
        rectLensFlangeShadow = New Rectangle(nXLHS(3), nY(4) - nYTOo2, nZFaceToShadow, nBlockHeight)

        ' Later fills cover earlier ones, so the flange is drawn over the face, and the face over
        ' the main block.
        PrintRectFill(objGraphics, rectLensMain, penBlack, brushFillLens)
        PrintRectFill(objGraphics, rectLensShadowFace, penBlack, brushFillLens)
        PrintRectFill(objGraphics, rectLensFlangeShadow, penBlack, brushFillLens)

        penBlack.Dispose()
        fontFFD.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one line with its own pen, built from the given caps, dash style, colour and width.
    ''' The pen is disposed straight away, so no pen state leaks into the next call.
    ''' </summary>
    Private Sub PrintLineEC(ByVal objGraphics As System.Drawing.Graphics, _
                            ByVal nX1 As Integer, _
                            ByVal nY1 As Integer, _
                            ByVal nX2 As Integer, _
                            ByVal nY2 As Integer, _
                            ByVal lineCapA As Drawing2D.LineCap, _
                            ByVal lineCapB As Drawing2D.LineCap, _
                            ByVal dash As Drawing2D.DashStyle, _
                            ByVal colour As System.Drawing.Color, _
                            ByVal nWidth As Integer)

        Dim penLine As System.Drawing.Pen

        penLine = New System.Drawing.Pen(colour, nWidth)
        penLine.StartCap = lineCapA
        penLine.EndCap = lineCapB
        penLine.DashStyle = dash
        objGraphics.DrawLine(penLine, nX1, nY1, nX2, nY2)
        penLine.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the two displayed sensor dimensions for a given size type and line-scan flag. Type 0
    ''' means custom dimensions. Any other type is a standard size read through index 0 for the
    ''' first dimension and index 1 for the second. Each value passes through
    ''' CnvHalfHeightToDispSize.
    ''' </summary>
    Public Sub getSensorDims(ByRef sDim As Single, _
                             ByRef sDim2 As Single, _
                             ByVal nReqsGetSpecImgSizeType As Integer, _
                             ByVal bReqsGetSpecImgSizeLineSensor As Boolean)

        If nReqsGetSpecImgSizeType <> 0 Then
            sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(nReqsGetSpecImgSizeType, 0))
            sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(nReqsGetSpecImgSizeType, 1))
        Else
            If Not bReqsGetSpecImgSizeLineSensor Then
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(0))
                sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(1))
            Else
                ' A custom line sensor reports only its index-1 dimension, and sDim2 is set to 0.
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(1))
                sDim2 = 0.0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the other overload, but the size type and line-scan flag are read from
    ''' Requirements instead of being passed in.
    ''' </summary>
    Public Sub getSensorDims(ByRef sDim As Single, _
                             ByRef sDim2 As Single)

        If Requirements.ReqsGetSpecImgSizeType() <> 0 Then
            sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(Requirements.ReqsGetSpecImgSizeType(), 0))
            sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeStandardForDisplay(Requirements.ReqsGetSpecImgSizeType(), 1))
        Else
            If Not Requirements.ReqsGetSpecImgIsLineScan() Then
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(0))
                sDim2 = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(1))
            Else
                sDim = Calcs.CnvHalfHeightToDispSize(Requirements.GetSpecImgSizeCustForDisplay(1))
                sDim2 = 0.0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Advances sY by a section gap and prints an options heading built from the company name.
    ''' </summary>
    Private Sub Print3Options(ByVal objGraphics As System.Drawing.Graphics, _
                              ByVal rectMargin As System.Drawing.Rectangle, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByRef sY As Single, _
                              ByRef lSystem As Integer)

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular

        'System Options
        sY = sY + SECT_GAP
        PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, fontStyle, TXT_COL1o2_LEFT, sY, StringAlignment.Near, Customisation.CompanyName() & " Options")

    End Sub

#Region "Page 4 Details SubLevel"
    ''' <summary>
    ''' Draws the proposed-system section: a heading, one row per part, then either a parts drawing
    ''' with calculated figures or, for enLT_Mivanex, the Mivanex summary and field-of-view tables.
    ''' Each row routine moves the shared sY.
    ''' </summary>
    Private Sub Print4Details(ByVal objGraphics As System.Drawing.Graphics, _
                              ByVal penBorder As System.Drawing.Pen, _
                              ByVal rectMargin As System.Drawing.Rectangle, _
                              ByVal szFontName As String, _
                              ByVal sFontSize As Single, _
                              ByRef sY As Single, _
                              ByRef lSystem As Integer, _
                              ByVal nLensType As ValteLixConsts.CyneTiaLensType)

        Dim nHeightTextLine As Integer
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim rectVignet As System.Drawing.Rectangle
        Dim sLensWidth As Single
        Dim sAspect As Single
        Dim szWZRange As String
        Dim szCaption As String
        Dim szLensName As String
        Dim szDRegion As String
        Dim nFocusType As Short
        Dim nCameraAdapterType As Short

        ' The lens name, lens part numbers and focus type are read once and passed to the row
        ' routines that need them.
        szLensName = Systems.GetDataActual(lSystem, 2)
        szDRegion = Systems.GetSysDataLensPartNos(lSystem) 'Lens part number(s)
        nCameraAdapterType = Systems.GetSysDataCameraAdaptType(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)

        sY = sY + SECT_GAP

        szWZRange = "Proposed System [object/image "
        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szWZRange = "Proposed Mivanex System [object/image "
        End If

        ' The heading names the object-size dimension in lower case. Its height is kept as the
        ' line step used for spacing later in this method.
        nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, TXT_COL1o2_LEFT, sY, StringAlignment.Near, szWZRange & LCase(ValteLixConsts.GetNameSpecObjSizeDim(Requirements.ReqsGetSpecObjSizeDim())) & " matched to specs]")
        sY = sY + nHeightTextLine * H2_UNDER_SF

        ' Row routines differ in when they move sY. PrintLens and PrintLensAdaptor draw at the
        ' current sY. PrintPrismAdapter advances after its row. The others advance before their
        ' row. PrintTable4Col then adds a line height after every row.
        PrintPrismAdapter(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
        PrintLens(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, nLensType, szLensName)
        PrintRetroRing(objGraphics, rectMargin, szFontName, sFontSize, szDRegion, sY, lSystem)
        PrintLensAdaptor(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem, nLensType, nFocusType, szLensName, szDRegion)

        ' Modular smart-focus systems list the focuser, adapter-adapter, camera adapter and
        ' extension tubes in that order, with no counter ring. Other systems put the counter ring
        ' and tubes first.
        If Not Systems.IsM72M90M95ForModularSmartFocus(nFocusType) Then
            PrintCounterRing(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCompExtTubes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCompFocuser(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCameraAdapterAdapter(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            Select Case nLensType
                Case ValteLixConsts.CyneTiaLensType.enLT_MagX, ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                    'Do not print camera adapt data below, because it was printed earlier with lens data
                Case Else
                    PrintCameraAdapter(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            End Select

        Else
            PrintCompFocuser(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCameraAdapterAdapter(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCameraAdapter(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
            PrintCompExtTubes(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
        End If

        PrintCamera(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)

        ' The parts drawing and the figures below it are left out for enLT_Mivanex. That family
        ' only gets a one-line step before its own tables.
        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then

            sY = sY + nHeightTextLine

            rectVignet = rectMargin

            ' The picture may be at most the margin width minus 150 wide.
            sLensWidth = CSng(rectMargin.Width - PIC_HEIGHT)

            ' The picture box's aspect ratio fixes the drawing width for a height of 150.
            With frmMain.picPartsDrgPrint
                sAspect = CSng(.Width / .Height)
            End With

            With rectVignet 'rectVignet is a rectangle to frame the picture
                .Height = PIC_HEIGHT
                .Width = .Height * sAspect
            End With

            ' A picture box of 400×100 gives 600 wide. On a margin 700 wide the cap is 550, so the
            ' width becomes 550 and the left inset 5; otherwise the inset is 25.
            If rectVignet.Width > sLensWidth Then
                rectVignet.Width = sLensWidth
                rectVignet.X += 5.0
            Else
                rectVignet.X += H1_TXT_LEFT
            End If

            ' Places the picture at the current section offset below the margin top.
            rectVignet.Y += sY

            objGraphics.DrawImage(frmMain.picPartsDrgPrint.Image, rectVignet)

            ' sY is moved up half a line before the vignetting overlay is plotted.
            sY = sY - (nHeightTextLine * 0.5)

            SystemStandardVignet.PlotVignetInPrintout(objGraphics, rectMargin, rectVignet, sY, lSystem)

            ' Moves past the picture plus one and a half lines, ready for the figures.
            sY = sY + rectVignet.Height + nHeightTextLine * 1.5

        Else
            sY = sY + nHeightTextLine
        End If

        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then

            szCaption = "EFL [actual]"
            ' Each figure is one PrintTable4Col row, with the caption in column 1 and the value in
            ' column 4 formatted to one or two decimals.
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, szCaption, "", "", VB6.Format(Systems.GetDataActual(lSystem, 7), "0.0#mm"))
        End If

        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then

            szCaption = ValteLixConsts.GetNameSpecObjCong(Requirements.ReqsGetSpecCongType()) & " [actual] "
            ' Conjugate type 0 reads value slot 9, and any other type reads slot 8.
            If Requirements.ReqsGetSpecCongType() = 0 Then
                PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, szCaption, "", "", VB6.Format(Systems.GetDataActual(lSystem, 9), "0.0#mm"))
            Else
                PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, szCaption, "", "", VB6.Format(Systems.GetDataActual(lSystem, 8), "0.0#mm"))
            End If

        End If

        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then

            szCaption = "Flange Focal Distance - F.F.D. [actual] "
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, szCaption, "", "", VB6.Format(Systems.GetDataActual(lSystem, 19), "0.0#mm"))
        End If

        If nLensType <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then

            szCaption = "Lens Front to Camera Front Distance"
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, szCaption, "", "", VB6.Format(Systems.GetDataActual(lSystem, 18), "0.0#mm"))
        End If

        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            ' Mivanex systems get the summary and field-of-view tables here, in place of the
            ' figures above.
            Print4DetailsMivanex(objGraphics, rectMargin, szFontName, sFontSize, sY, lSystem)
        End If

    End Sub

    ''' <summary>
    ''' Prints the Mivanex summary table and the field-of-view table. It then passes the background
    ''' rectangles of the field-of-view table to the vignetting plot.
    ''' </summary>
    Private Sub Print4DetailsMivanex(ByVal objGraphics As System.Drawing.Graphics, _
                                   ByVal rectMargin As System.Drawing.Rectangle, _
                                   ByVal szFontName As String, _
                                   ByVal sFontSize As Single, _
                                   ByRef sY As Single, _
                                   ByRef lSystem As Integer)

        Dim backColorFov(,) As Color
        Dim rectTableFOVTextPosn() As Rectangle

        Dim dataSummary() As String
        ' The ReDim is replaced straight away by the array SelSysDataConfig returns. Entries 0 to
        ' 3 become the four columns.
        ReDim dataSummary(4)
        dataSummary = SystemMivanex.SelSysDataConfig()
        PrintTable4ColMivanex(objGraphics, rectMargin, szFontName, sFontSize, FontStyle.Regular, sY, dataSummary(0), dataSummary(1), dataSummary(2), dataSummary(3), True)

        Dim szDataFov(,) As String
        ' Fills the text and background-colour arrays for each sensor row and column. Sensor row 0
        ' is printed.
        SystemMivanex.SelSysDataConfigFOV(szDataFov, backColorFov)

        ' Four slots, one per column of PrintTable4ColMivanexFov, including the spare "[Selected
        ' Sensor]" column.
        ReDim rectTableFOVTextPosn(3)
        PrintTable4ColMivanexFov(objGraphics, rectMargin, rectTableFOVTextPosn, szFontName, sFontSize, FontStyle.Regular, sY, 0, szDataFov, backColorFov)
        'Print all FOV rectangles beside the table
        SystemMivanexVignet.PlotVignetInPrintout(objGraphics, rectMargin, rectTableFOVTextPosn, sY, lSystem)

    End Sub

    ''' <summary>
    ''' Adds an adapter-adapter row when Requirements says one is needed. A catalogue part shows its
    ''' mapped part numbers. A custom one shows its length and "User Supplied!" in place of a part
    ''' number.
    ''' </summary>
    Private Sub PrintCameraAdapterAdapter(ByVal objGraphics As System.Drawing.Graphics, _
                                          ByVal rectMargin As System.Drawing.Rectangle, _
                                          ByVal szFontName As String, _
                                          ByVal sFontSize As Single, _
                                          ByRef sY As Single, _
                                          ByRef lSystem As Integer)

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim nCameraAdapterType As Short
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim lLen As Single
        Dim szCaption As String
        Dim szDRegion As String
        Dim szResult As String
        Dim szTitle As String = "" 'szResult is used for a length preceded by an empty title (szTitle)

        nLensType = Systems.GetSysDataLensFamily(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)
        nCameraAdapterType = Systems.GetSysDataCameraAdaptType(lSystem)

        Dim bHasCustomCameraAdaptAdaptor As Boolean
        bHasCustomCameraAdaptAdaptor = Systems.GetSysDataHasCustomCameraAdaptorAdaptor(lSystem)

        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensType, bHasCustomCameraAdaptAdaptor, _
                                                      nCameraAdapterType, nFocusType) Then

            If Not bHasCustomCameraAdaptAdaptor Then
                szCaption = "Adapter Adapter"
                szResult = ""
                szDRegion = ValteLixConsts.GetCameraAdapterAdapterPartNos(nLensType, _
                                                                         bHasCustomCameraAdaptAdaptor, _
                                                                         nCameraAdapterType, _
                                                                         nFocusType)
                szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)

            Else
                szCaption = "Custom Adapter"
                lLen = Systems.GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                ' "0.0#" keeps one to two decimals. For example, 12 gives "Length is 12.0mm" and
                ' 12.345 gives "Length is 12.35mm".
                szResult = "Length is " & Format(lLen, "0.0#") & "mm"
                szDRegion = "User Supplied!"

                szTitle = szDRegion
            End If

            sY = sY + msLineHght
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCaption, szResult, ONE_OFF, szTitle)

        End If
    End Sub

    ''' <summary>
    ''' Adds a camera row only when camera data is in use. The part numbers are printed as stored,
    ''' without the CustomPartNos_UIOnly mapping the other rows apply.
    ''' </summary>
    Private Sub PrintCamera(ByVal objGraphics As System.Drawing.Graphics, _
                            ByVal rectMargin As System.Drawing.Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single, _
                            ByRef lSystem As Integer)

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim szCaption As String
        Dim szResult As String
        Dim szDRegion As String

        If Requirements.ReqsGetCD_UseCameraData() Then

            szCaption = Requirements.GetCD_Maker() & " Camera"
            szResult = Requirements.GetCD_CameraName()
            szDRegion = Requirements.GetCD_PartNos()

            sY = sY + msLineHght
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCaption, szResult, ONE_OFF, szDRegion)

        End If
    End Sub

    ''' <summary>
    ''' Adds the camera adapter row when Requirements says one is used. For enLT_MagX and
    ''' enLT_Mivanex the printed name also carries the adapter-adapter length, for example "name
    ''' [12.5mm]".
    ''' </summary>
    Private Sub PrintCameraAdapter(ByVal objGraphics As System.Drawing.Graphics, _
                                   ByVal rectMargin As System.Drawing.Rectangle, _
                                   ByVal szFontName As String, _
                                   ByVal sFontSize As Single, _
                                   ByRef sY As Single, _
                                   ByRef lSystem As Integer)

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim nCameraAdapterType As Short
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim lLen As Single = 0
        Dim szCaption As String
        Dim szDRegion As String
        Dim szResult As String
        Dim szTitle As String = ""

        nLensType = Systems.GetSysDataLensFamily(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)
        nCameraAdapterType = Systems.GetSysDataCameraAdaptType(lSystem)

        If Requirements.ReqsUseLINOCameraAdapt(nLensType, _
                                               nFocusType, _
                                               nCameraAdapterType) Then

            szCaption = "Camera Adapter"

            szResult = ValteLixConsts.GetCameraAdapterName(Requirements.ReqsGetLINOCameraAdapter())

            ' For enLT_MagX and enLT_Mivanex the adaptor-adaptor length is appended to the
            ' adapter name in brackets.
            If nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Or _
                nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                lLen = Systems.GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                szResult = szResult & " [" & Format(lLen, "0.0#") & "mm]"
            End If
            szDRegion = ValteLixConsts.GetCameraAdapterPartNos(nLensType, Requirements.ReqsGetLINOCameraAdapter(), _
                                                              nFocusType)
            szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)

            sY = sY + msLineHght
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCaption, szResult, ONE_OFF, szTitle)
        End If

    End Sub

    ''' <summary>
    ''' The lens row is always printed, with the localised system part code in column 4. enLT_MagX
    ''' and enLT_Mivanex get an extra indented row that points to the next page.
    ''' </summary>
    Private Sub PrintLens(ByVal objGraphics As System.Drawing.Graphics, _
                          ByVal rectMargin As System.Drawing.Rectangle, _
                          ByVal szFontName As String, _
                          ByVal sFontSize As Single, _
                          ByRef sY As Single, _
                          ByRef lSystem As Integer, _
                          ByVal nLensType As Integer, _
                          ByVal szLensName As String)

        Dim szCaption As String

        szCaption = Customisation.CompanyName() & " Lens"

        PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, _
                       szCaption, szLensName, ONE_OFF, Systems.SystemDisplayPartCodeLocalised(lSystem))

        Select Case nLensType
            Case ValteLixConsts.CyneTiaLensType.enLT_MagX

                sY = sY + msLineHght
                PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, _
                               "        [mag.x system configuration detailed on next page]", "", "", "")

            Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex

                sY = sY + msLineHght
                PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, _
                               "        [Mivanex system configuration detailed on next page]", "", "", "")

        End Select

    End Sub

    ''' <summary>
    ''' The lens adapter row appears only when Requirements says the lens needs one. Column 2 shows
    ''' V-Groove when that adaptor type applies and is empty otherwise.
    ''' </summary>
    Private Sub PrintLensAdaptor(ByVal objGraphics As System.Drawing.Graphics, _
                                 ByVal rectMargin As System.Drawing.Rectangle, _
                                 ByVal szFontName As String, _
                                 ByVal sFontSize As Single, _
                                 ByRef sY As Single, _
                                 ByRef lSystem As Integer, _
                                 ByVal nLensType As Integer, _
                                 ByVal nFocusType As Integer, _
                                 ByVal szLensName As String, _
                                 ByVal szLensPartNos As String)

        Dim szCaption As String
        Dim szDRegion As String
        Dim szTitle As String
        Dim szResult As String = ""
        Dim bIsReversedLens As Boolean

        bIsReversedLens = Systems.IsSystemReversed(lSystem)

        szCaption = "Lens Adapter"
        szDRegion = ""
        szTitle = ""

        If Requirements.ReqsUseLINOLensAdapt(nLensType, nFocusType, szLensName, szLensPartNos, bIsReversedLens) Then
            If ValteLixConsts.IsLensUseVGrooveAdaptorforModFocus(szLensPartNos, bIsReversedLens) Then
                szResult = "V-Groove"
            End If

            szDRegion = Systems.SysCaptionLensAdapterPartNos(lSystem)

            szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, 0, sY, _
                           szCaption, szResult, ONE_OFF, szTitle)

        End If
    End Sub

    ''' <summary>
    ''' Prints the prism module row first and only then advances sY. This is the reverse of most
    ''' other part rows, so the next row starts lower.
    ''' </summary>
    Private Sub PrintPrismAdapter(ByVal objGraphics As System.Drawing.Graphics, _
                                  ByVal rectMargin As System.Drawing.Rectangle, _
                                  ByVal szFontName As String, _
                                  ByVal sFontSize As Single, _
                                  ByRef sY As Single, _
                                  ByRef lSystem As Integer)

        Dim szCaption As String
        Dim szDRegion As String
        Dim szTitle As String
        Dim szResult As String = "" 'szResult is a variable to print in the column after the title for data with no column heading

        szCaption = "Prism Module"

        szDRegion = ""
        szTitle = ""
        If Systems.GetSysHasPrismModule(lSystem) Then

            szDRegion = Systems.SysCaptionPrismAdapterPartNos(lSystem)
            szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, FontStyle.Regular, sY, _
                           szCaption, szResult, ONE_OFF, szTitle)
            sY = sY + msLineHght

        End If
    End Sub

    ''' <summary>
    ''' The counter-ring part numbers go in column 4, and column 2 is left empty.
    ''' </summary>
    Private Sub PrintCounterRing(ByVal objGraphics As System.Drawing.Graphics, _
                                 ByVal rectMargin As System.Drawing.Rectangle, _
                                 ByVal szFontName As String, _
                                 ByVal sFontSize As Single, _
                                 ByRef sY As Single, _
                                 ByRef lSystem As Integer)

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim szCaption As String
        Dim szDRegion As String
        Dim szResult As String = ""

        nLensType = Systems.GetSysDataLensFamily(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)

        If Requirements.ReqsUseLINOCounterRing(nLensType, nFocusType) Then

            szCaption = "Counter Ring"
            szDRegion = ValteLixConsts.GetCounterRingPartNos(nLensType, nFocusType)

            szResult = Customisation.CustomPartNos_UIOnly(szDRegion)

            sY = sY + msLineHght
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCaption, "", ONE_OFF, szResult)

        End If
    End Sub

    ''' <summary>
    ''' The retro ring is printed only for a reversed system whose lens part numbers carry a retro
    ''' ring.
    ''' </summary>
    Private Sub PrintRetroRing(ByVal objGraphics As System.Drawing.Graphics, _
                               ByVal rectMargin As System.Drawing.Rectangle, _
                               ByVal szFontName As String, _
                               ByVal sFontSize As Single, _
                               ByRef szLensPartNos As String, _
                               ByRef sY As Single, _
                               ByRef lSystem As Integer)

        Dim szResult As String = ""
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim szCaption As String
        Dim szDRegion As String

        'A reversed lens with a retro ring gets the retro ring printed on its own entry
        If Systems.IsSystemReversed(lSystem) Then

            If ValteLixConsts.LensHasRetroRing(szLensPartNos) Then

                szCaption = "Retro Ring"
                szDRegion = ValteLixConsts.GetRetroRingPartNos(szLensPartNos)
                szResult = Customisation.CustomPartNos_UIOnly(szDRegion)
                sY = sY + msLineHght
                PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                               szCaption, "", ONE_OFF, szResult)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints one row per extension tube as returned by SysCaptionExtTubesSorted: caption, length,
    ''' unit count and mapped part numbers.
    ''' </summary>
    Private Sub PrintCompExtTubes(ByVal objGraphics As System.Drawing.Graphics, _
                                  ByVal rectMargin As System.Drawing.Rectangle, _
                                  ByVal szFontName As String, _
                                  ByVal sFontSize As Single, _
                                  ByRef sY As Single, _
                                  ByRef lSystem As Integer)

        Dim arDesc(1) As ExtTubeDesc
        Dim szCapt As String = ""
        Dim szTitle As String = ""
        Dim szDRegion As String = ""
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular

        Dim nFocusType As Short
        Dim nLensType As Short
        Dim nCameraAdapterType As Short
        Dim nExtTubeNos As Short

        Dim i As Short
        Dim nLast As Short

        nLensType = Systems.GetSysDataLensFamily(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)
        nCameraAdapterType = Systems.GetSysDataCameraAdaptType(lSystem)

        nExtTubeNos = Systems.SysExtTubeNos(lSystem)

        ' nLast and arDesc are filled by the call. The loop reads entries 1 to nLast, so entry 0
        ' is never printed, and nLast = 0 prints nothing.
        Systems.SysCaptionExtTubesSorted(lSystem, nLast, arDesc)
        For i = 1 To nLast
            sY = sY + msLineHght
            szCapt = arDesc(i).szCapt
            szDRegion = arDesc(i).szPartNos
            szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)
            ' "0x" turns the unit count into a quantity such as "2x".
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCapt, arDesc(i).szLen, VB6.Format(arDesc(i).nUnits, "0x"), szTitle)
        Next i
    End Sub

    ''' <summary>
    ''' The focuser row appears only when Requirements calls for one. SysCaptionFocuserPartNos fills
    ''' both the description and the part numbers.
    ''' </summary>
    Private Sub PrintCompFocuser(ByVal objGraphics As System.Drawing.Graphics, _
                                 ByVal rectMargin As System.Drawing.Rectangle, _
                                 ByVal szFontName As String, _
                                 ByVal sFontSize As Single, _
                                 ByRef sY As Single, _
                                 ByRef lSystem As Integer)

        Dim szCaption As String
        Dim szResult As String = ""
        Dim szDRegion As String = ""
        Dim szTitle As String = ""

        szCaption = "Focuser"

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular

        Dim nFocusType As Short
        Dim nLensType As Short

        nLensType = Systems.GetSysDataLensFamily(lSystem)
        nFocusType = Systems.GetSysDataFocusType(lSystem)

        If Requirements.ReqsUseLINOFocuser(nLensType, nFocusType) Then

            sY = sY + msLineHght
            Systems.SysCaptionFocuserPartNos(lSystem, nLensType, nFocusType, szResult, szDRegion)
            szTitle = Customisation.CustomPartNos_UIOnly(szDRegion)
            PrintTable4Col(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, _
                           szCaption, szResult, ONE_OFF, szTitle)
        End If
    End Sub

    ''' <summary>
    ''' Prints one four-column row at x = 25, 200, 400 and 450, then moves sY down by one line. Only
    ''' column 1's returned height is used, and long text in another column can wrap below this
    ''' step.
    ''' </summary>
    Private Sub PrintTable4Col(ByVal objGraphics As System.Drawing.Graphics, _
                               ByVal rectMargin As System.Drawing.Rectangle, _
                               ByVal szFontName As String, _
                               ByVal sFontSize As Single, _
                               ByVal nFontWeight As FontStyle, _
                               ByRef sY As Single, _
                               ByRef szCol1 As String, _
                               ByRef szCol2 As String, _
                               ByRef szCol3 As String, _
                               ByRef szCol4 As String)

        Dim nHeightTextLine As Integer

        nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL1o3_LEFT, sY, StringAlignment.Near, szCol1)
        PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL2o3_LEFT, sY, StringAlignment.Near, szCol2)
        PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL3o3_LEFT, sY, StringAlignment.Near, szCol3)
        PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL4o3_LEFT, sY, StringAlignment.Near, szCol4)
        sY = sY + nHeightTextLine
    End Sub

    ''' <summary>
    ''' Prints one row of the Mivanex summary: two columns for the single layout, or four narrower
    ''' ones for a dual layout. A centred layout caption is printed first when bSummaryData is set.
    ''' sY then moves past the tallest column.
    ''' </summary>
    Private Sub PrintTable4ColMivanex(ByVal objGraphics As System.Drawing.Graphics, _
                                    ByVal rectMargin As System.Drawing.Rectangle, _
                                    ByVal szFontName As String, _
                                    ByVal sFontSize As Single, _
                                    ByVal nFontWeight As FontStyle, _
                                    ByRef sY As Single, _
                                    ByRef szCol1 As String, _
                                    ByRef szCol2 As String, _
                                    ByRef szCol3 As String, _
                                    ByRef szCol4 As String, _
                                    ByVal bSummaryData As Boolean)

        Dim fontText As System.Drawing.Font
        Dim brushText As System.Drawing.Brush
        Dim nHeightOneLine As Integer

        Dim nHoriz As Single
        Dim sX As Single
        Dim backColor As Color
        Dim nLinesInText As Integer
        Dim nLinesInTextMax As Integer
        Dim sLayout As String

        fontText = New Font(szFontName, sFontSize, nFontWeight)

        brushText = Brushes.Black
        ' The line step uses the unreduced font size, so rows keep the same spacing after
        ' sFontSize is lowered below.
        nHeightOneLine = CInt(fontText.GetHeight * 1.2)

        sX = 25
        ' Usable width split in two. On a margin 650 wide each column is 300 wide, or 150 wide in
        ' a dual layout.
        nHoriz = (rectMargin.Width - 50.0) / 2
        backColor = Color.White

        ' Only this local copy is lowered, so the column text is one point smaller. The caption
        ' uses sFontSize + 2 after the decrement, which is one point above the original size.
        sFontSize -= 1
        If SystemMivanexConfiguration.ConfigTypeLayout <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nHoriz /= 2
        End If

        Dim bFirstRowLayout As Boolean
        bFirstRowLayout = False
        If bSummaryData Then
            sLayout = ""
            If (SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE) Then
                sLayout = "Single Channel Layout"
            Else
                sLayout = "Dual Channel Layout"
                If bSummaryData Then
                    bFirstRowLayout = True
                End If
            End If

            PrintText(objGraphics, rectMargin, szFontName, sFontSize + 2, FontStyle.Bold, sX + rectMargin.Width / 3, sY, StringAlignment.Center, sLayout)
            sY = sY + (1.5 * nHeightOneLine)
        End If

        ' In a dual-layout summary, columns 1 and 3 get colon splitting so their label and value
        ' sit on separate lines.
        PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szCol1, backColor, nLinesInText, nHeightOneLine, 0, bFirstRowLayout)
        nLinesInTextMax = nLinesInText
        sX += nHoriz
        PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szCol2, backColor, nLinesInText, nHeightOneLine, 0, False)

        nLinesInTextMax = Math.Max(nLinesInTextMax, nLinesInText)

        If SystemMivanexConfiguration.ConfigTypeLayout <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then

            sX += nHoriz

            PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szCol3, backColor, nLinesInText, nHeightOneLine, 0, bFirstRowLayout)

            nLinesInTextMax = Math.Max(nLinesInTextMax, nLinesInText)

            sX += nHoriz

            PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szCol4, backColor, nLinesInText, nHeightOneLine, 0, False)

            nLinesInTextMax = Math.Max(nLinesInTextMax, nLinesInText)

        End If

        ' Moves sY past the tallest column, counted in lines by PrintTable4ColMivanexOne.
        sY += (nHeightOneLine * nLinesInTextMax)
        fontText.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one row of the field-of-view table and records each column's background rectangle in
    ''' rectTableFOVTextPosn, which the vignetting plot draws from. Row 0 also gets a caption and a
    ''' spare "[Selected Sensor]" column.
    ''' </summary>
    Private Sub PrintTable4ColMivanexFov(ByVal objGraphics As System.Drawing.Graphics, _
                                       ByVal rectMargin As System.Drawing.Rectangle, _
                                       ByRef rectTableFOVTextPosn() As Rectangle, _
                                       ByVal szFontName As String, _
                                       ByVal sFontSize As Single, _
                                       ByVal nFontWeight As FontStyle, _
                                       ByRef sY As Single, _
                                       ByVal nSensor As Integer, _
                                       ByVal szDataFov(,) As String, _
                                       ByVal backColorFov(,) As Color)

        Dim nTextWidthLayers As Integer
        Dim fontText As System.Drawing.Font
        Dim brushText As System.Drawing.Brush
        Dim nHeightOneLine As Integer

        Dim nHoriz As Single
        Dim sX As Single
        Dim backColor As Color
        Dim nLinesInText As Integer
        Dim nLinesInTextMax As Integer

        fontText = New Font(szFontName, sFontSize, nFontWeight)

        brushText = Brushes.Black
        nHeightOneLine = CInt(fontText.GetHeight * 1.2)
        ' The background width for the coloured columns is taken from the width of row 0, column
        ' 1's text plus 2%, so every row's colour bar has the same width.
        nTextWidthLayers = CInt(TextRenderer.MeasureText(szDataFov(0, 1), fontText).Width * 1.02)

        Dim rectTextPosn As Rectangle

        sX = 25
        nHoriz = (rectMargin.Width - 50.0) / 2

        ' The font is reduced only for rows after row 0, and only in this local copy.
        If nSensor <> 0 Then
            sFontSize -= 1
        End If

        If SystemMivanexConfiguration.ConfigTypeLayout <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nHoriz /= 2
        End If

        Dim bFirstRowLayout As Boolean
        Dim caption As String
        bFirstRowLayout = False
        backColor = Color.White

        If nSensor = 0 Then
            caption = ""
            caption = "Field of view information"
            PrintText(objGraphics, rectMargin, szFontName, sFontSize + 2, FontStyle.Bold, sX + rectMargin.Width / 3, sY, StringAlignment.Center, caption)
            sY = sY + (1.5 * nHeightOneLine)
        End If

        ' Column 0 uses a white background, with the default width set by
        ' PrintTable4ColMivanexOne.
        rectTextPosn = PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szDataFov(nSensor, 0), backColor, nLinesInText, nHeightOneLine, 0, False)
        rectTableFOVTextPosn(0) = rectTextPosn

        nLinesInTextMax = nLinesInText
        sX += nHoriz
        ' Columns 1 and 2 take their colours from backColorFov for this row. In a single layout
        ' column 2 is not drawn, and slot 2 keeps the empty rectangle that ReDim created.
        rectTextPosn = PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, szDataFov(nSensor, 1), backColorFov(nSensor, 1), nLinesInText, nHeightOneLine, nTextWidthLayers, False)
        rectTableFOVTextPosn(1) = rectTextPosn
        nLinesInTextMax = Math.Max(nLinesInTextMax, nLinesInText)

        If SystemMivanexConfiguration.ConfigTypeLayout <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            sX += nHoriz
            rectTextPosn = PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, _
                                                  sX, sY, nHoriz, szDataFov(nSensor, 2), backColorFov(nSensor, 2), _
                                                  nLinesInText, nHeightOneLine, nTextWidthLayers, False, True)
            rectTableFOVTextPosn(2) = rectTextPosn
            nLinesInTextMax = Math.Max(nLinesInTextMax, nLinesInText)
        End If

        ' In a single layout the spare column moves only half a column over. Its line count is not
        ' included in nLinesInTextMax.
        If nSensor = 0 Then
            'Spare column, there only because the same plotting function is used as for the rectangle plotting
            If (SystemMivanexConfiguration.ConfigTypeLayout <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE) Then
                sX += nHoriz
            Else
                sX += nHoriz / 2
            End If
            rectTextPosn = PrintTable4ColMivanexOne(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, sX, sY, nHoriz, "[Selected Sensor]", backColor, nLinesInText, nHeightOneLine, 0, False)
            rectTableFOVTextPosn(3) = rectTextPosn
            ' Row 0 leaves a quarter line of space below. Later rows take a quarter line back so
            ' they sit closer together.
            sY += (nHeightOneLine * (nLinesInTextMax + 0.25))
        Else
            sY += (nHeightOneLine * (nLinesInTextMax - 0.25))
        End If
        fontText.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one table cell at (sX, sY) below the margin corner and returns its background
    ''' rectangle. The cell has a background only when the text contains line breaks. nLinesInText
    ''' returns the number of lines counted. sY is not changed here.
    ''' </summary>
    Private Function PrintTable4ColMivanexOne(ByVal objGraphics As System.Drawing.Graphics, _
                                            ByVal rectMargin As System.Drawing.Rectangle, _
                                            ByVal szFontName As String, _
                                            ByVal sFontSize As Single, _
                                            ByVal nFontWeight As FontStyle, _
                                            ByVal sX As Single, _
                                            ByRef sY As Single, _
                                            ByVal sColWidth As Single, _
                                            ByVal szCol As String, _
                                            ByVal backColor As Color, _
                                            ByRef nLinesInText As Integer, _
                                            ByVal lTxtHgt As Integer, _
                                            ByVal lTxtWidthMax As Integer, _
                                            ByVal bColonSplit As Boolean, _
                                            Optional ByVal bPrint As Boolean = False) As Rectangle
        Dim rectTextFovLine As Rectangle
        Dim rectLayerBackGround As Rectangle

        Dim sSegments() As String
        Dim brushBackground As System.Drawing.Drawing2D.LinearGradientBrush

        rectLayerBackGround = New Rectangle

        ' Turns "label: value" into two lines while keeping "WD:" together. For example, "Mag: 2x
        ' WD: 50" becomes "Mag", a line break, then "2x WD: 50".
        If bColonSplit Then
            szCol = szCol.Replace("WD:", "WD ")
            szCol = szCol.Replace(": ", vbCrLf)
            szCol = szCol.Replace("WD ", "WD:")
        End If

        ' The line count is the number of carriage returns, so each line is expected to end with a
        ' break. "A\r\nB\r\n" counts as 2, and text with no break counts as 0.
        sSegments = szCol.Split(Chr(13))
        nLinesInText = sSegments.Length - 1
        ' The rectangle starts as an empty value, so += sets the position to the margin corner
        ' plus the offsets.
        With rectTextFovLine
            .Y += rectMargin.Y + sY
            .X += rectMargin.X + sX
            .Width = CInt(sColWidth)
            .Height = nLinesInText * lTxtHgt
        End With

        ' A zero maximum width means no measured width was supplied, so the background is 10 units
        ' wide.
        If lTxtWidthMax = 0 Then
            lTxtWidthMax = 10
        End If

        ' The gradient uses the same colour at both ends, so the background is a solid bar lines ×
        ' lTxtHgt tall.
        If nLinesInText > 0 Then 'No background for an empty column
            rectLayerBackGround = New Rectangle(rectTextFovLine.X, rectTextFovLine.Y, _
                                                lTxtWidthMax, rectTextFovLine.Height)
            brushBackground = New System.Drawing.Drawing2D.LinearGradientBrush( _
                              rectLayerBackGround, backColor, backColor, Drawing2D.LinearGradientMode.Horizontal)
            PrintRectFill(objGraphics, rectLayerBackGround, brushBackground)
            brushBackground.Dispose()
        End If
        PrintTextIntoBox(objGraphics, (rectTextFovLine), szFontName, sFontSize, nFontWeight, StringAlignment.Near, szCol)
        ' When there are no lines, this returns the all-zero rectangle created at the start.
        Return rectLayerBackGround
    End Function
#End Region

    Private Sub Print5Layout(ByVal objGraphics As System.Drawing.Graphics, _
                             ByVal rectMargin As System.Drawing.Rectangle, _
                             ByVal szFontName As String, _
                             ByVal sFontSize As Single, _
                             ByRef sY As Single, _
                             ByRef lSystem As Integer)

    End Sub

#Region "Print6Notes"
    ''' <summary>
    ''' Both branches add the same gap, so bMivanexGap has no effect on spacing.
    ''' </summary>
    Private Sub Print6Notes(ByVal objGraphics As System.Drawing.Graphics, _
                            ByVal rectMargin As System.Drawing.Rectangle, _
                            ByVal szFontName As String, _
                            ByVal sFontSize As Single, _
                            ByRef sY As Single, _
                            ByRef lSystem As Integer, _
                            ByVal bMivanexGap As Boolean)

        Dim nHeightTextLine As Integer
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim rectNotes As Rectangle
        Dim sLeft As Single

        'NOTES
        If Not bMivanexGap Then
            ' Notes start a small gap below wherever the previous section ended.
            sY += SMALL_GAP
        Else
            sY += SMALL_GAP
        End If

        nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, _
                                    FontStyle.Bold, H1_TXT_LEFT, sY, StringAlignment.Near, "Project Notes")
        sY = sY + nHeightTextLine

        sLeft = H1_TXT_LEFT
        rectNotes = rectMargin
        ' The box runs from just under the heading down to the footer top. With margin height 1000
        ' and sY 700, it is 1000 − 700 − 120 = 180 tall and ends where the footer begins.
        With rectNotes 'rectNotes is the rectangle to frame the notes
            .Y += sY
            .X += sLeft
            .Width -= 2 * H1_TXT_LEFT
            .Height -= sY + FOOT_HGT
        End With

        'NOTES BOX
        PrintTextIntoBox(objGraphics, rectNotes, szFontName, sFontSize, fontStyle, _
                         StringAlignment.Near, frmMain.txtProjNotes.Text)
    End Sub
#End Region

#Region "Page 7 Footer"
    ''' <summary>
    ''' Draws the footer at the bottom of the margin: a pale filled box with the border colour
    ''' outline, two lines of company and contact text, and a wrapped message box filling the rest.
    ''' sY is left pointing inside the footer.
    ''' </summary>
    Private Sub Print7Footer(ByVal objGraphics As System.Drawing.Graphics, _
                             ByVal rectMargin As System.Drawing.Rectangle, _
                             ByVal szFontName As String, _
                             ByVal sFontSize As Single, _
                             ByVal penBorder As System.Drawing.Pen, _
                             ByRef sY As Single)

        Dim nHeightTextLine As Integer
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular
        Dim rectFoot As System.Drawing.Rectangle
        Dim brushLinearGradFootBackground As Drawing2D.LinearGradientBrush

        'FOOTER BOX AND CONTENT
        rectFoot = rectMargin
        ' The footer is always FOOT_HGT tall, with its bottom on the margin's bottom edge.
        rectFoot.Height = FOOT_HGT
        rectFoot.Y = rectMargin.Top + rectMargin.Height - rectFoot.Height
        ' Both gradient ends use the same pale colour, so the fill is flat. The outline is drawn
        ' after the fill so it stays visible.
        brushLinearGradFootBackground = New Drawing2D.LinearGradientBrush( _
            rectFoot, mcolourRalvefenPale, mcolourRalvefenPale, Drawing2D.LinearGradientMode.BackwardDiagonal)
        PrintRectFill(objGraphics, rectFoot, brushLinearGradFootBackground)
        PrintRect(objGraphics, rectFoot, penBorder)
        brushLinearGradFootBackground.Dispose()

        Dim szPrintComp As String
        Dim nSpacerV As Single 'Gap between the top of the footer box and its first line
        Dim sUsedPartFootY As Single

        nSpacerV = 12

        ' Converts the footer top back to a margin-relative offset, because PrintText adds
        ' rectMargin.Top again.
        sUsedPartFootY = rectFoot.Y - rectMargin.Top
        sY = sUsedPartFootY + nSpacerV

        szPrintComp = Customisation.CustomForPrintGet(Customisation.CustomData.CD_CustPrintCompanyAddr) 'Company name and address

        nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, H1_TXT_LEFT, sY, StringAlignment.Near, szPrintComp)

        sY = sY + nHeightTextLine

        szPrintComp = Customisation.CustomForPrintGet(Customisation.CustomData.CD_CustPrintContact) 'Contact info

        PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, H1_TXT_LEFT, sY, StringAlignment.Near, szPrintComp)

        'Footer notes box below the two lines of contact data
        Dim rectFootMessage As Rectangle
        Dim nYNotesTop As Integer

        ' The message box starts below the spacer and two text lines. With a line height of 12 it
        ' starts 36 into the footer and is 120 − 36 = 84 tall.
        nYNotesTop = CInt(nSpacerV + (nHeightTextLine * 2))
        rectFootMessage = rectFoot
        rectFootMessage.Width = rectFootMessage.Width - (2 * H1_TXT_LEFT)
        rectFootMessage.Height = rectFootMessage.Height - nYNotesTop
        rectFootMessage.X += H1_TXT_LEFT
        rectFootMessage.Y += nYNotesTop
        szPrintComp = Customisation.CustomForPrintGet(Customisation.CustomData.CD_CustPrintMessage) ' Salutory Statements
        PrintTextIntoBox(objGraphics, rectFootMessage, szFontName, sFontSize, fontStyle, StringAlignment.Near, szPrintComp)

    End Sub
#End Region

    ''' <summary>
    ''' Lists the Mivanex parts in sections: optics, coaxial lighting, ring lighting, stepper
    ''' control, then miscellaneous. Each section adds its own gap and sub-header from the running
    ''' sY, and lHeightTextLine carries the sub-header height into the list that follows.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanex(ByVal objGraphics As System.Drawing.Graphics, _
                                       ByVal rectMargin As System.Drawing.Rectangle, _
                                       ByRef lSystem As Integer, _
                                       ByVal szFontName As String, _
                                       ByVal sFontSize As Single, _
                                       ByRef sY As Single)

        ' List all parts in a simple list starting at the lens barrel
        ' then the illumination sub-systems, the stepper control and miscellaneous items
        Dim lHeightTextLine As Integer

        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular

        Dim caption As String

        Dim sDualFov As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT
        sDualFov = SystemMivanexConfiguration.ConfigTypeLayout
        ' The optics caption adds "dual FOV" for any layout other than single.
        If sDualFov = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            caption = "Mivanex system optics"
        Else
            caption = "Mivanex system optics: dual FOV"
        End If

        PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lHeightTextLine, caption)

        ' The optics list uses the four-column structure/level layout, with a quantity of 1 per
        ' part.
        PrintPage02ConfigMivanexListPart(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, sY, lHeightTextLine, SystemMivanexConfiguration.SysOptoMechPartsGetAll(0), 1)

        ' Each lighting section is printed only when the system has lighting and that kit is not
        ' user supplied.
        If SystemMivanexConfiguration.HasSysGotLighting() And Not SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL) Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lHeightTextLine, "Coaxial Illumination sub-system")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, fontStyle, sY, lHeightTextLine, _
                                       SystemMivanexConfiguration.SysLightPartsAllGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL), 1)
        End If

        'Ring illuminators too
        If SystemMivanexConfiguration.HasSysGotLighting() And Not SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING) Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lHeightTextLine, "Ring Illumination sub-system")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, fontStyle, sY, lHeightTextLine, _
                                       SystemMivanexConfiguration.SysLightPartsAllGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING), 1)
        End If

        PrintPage02ConfigMivanexCtrl(objGraphics, rectMargin, lSystem, szFontName, sFontSize, sY, lHeightTextLine, fontStyle)

        If SystemMivanexConfiguration.HasSysGotMisc() Then
            PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lHeightTextLine, "Miscellaneous items")
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, fontStyle, sY, lHeightTextLine, _
                                       SystemMivanexConfiguration.SysMiscPartsAllGet(), 1)
        End If
    End Sub

    ''' <summary>
    ''' Prints the stepper-control parts. Nothing at all is printed, not even the sub-header, when
    ''' SysCtrlPartsAllGet reports zero components.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexCtrl(ByVal objGraphics As System.Drawing.Graphics, _
                                           ByVal rectMargin As System.Drawing.Rectangle, _
                                           ByRef lSystem As Integer, _
                                           ByVal szFontName As String, _
                                           ByVal sFontSize As Single, _
                                           ByRef sY As Single, _
                                           ByVal lTxtHgt As Integer, _
                                           ByVal nFontWeight As FontStyle)

        Dim bHasSysCtrlFocus As Boolean
        Dim nCountComponents As Integer
        Dim tList As List(Of String) = New List(Of String) From {}
        Dim tListCont As List(Of String) = New List(Of String) From {}
        Dim caption As String
        Dim nMultQuant As Integer

        SystemMivanexConfiguration.SysCtrlPartsAllGet(tList, tListCont, bHasSysCtrlFocus, nCountComponents)
        caption = ""

        ' The component count sets the quantity for the main control list: 1 gives "1x" and 2
        ' gives "2x". Any other count leaves nMultQuant at 0.
        Select Case nCountComponents
            Case 0
                Return
            Case 1
                nMultQuant = 1
            Case 2
                nMultQuant = 2
        End Select
        PrintPage02ConfigMivanexSubHeader(objGraphics, rectMargin, szFontName, sFontSize, sY, lTxtHgt, "Stepper control sub-system")
        ' Focus-control parts are listed first, one of each, before the main control list.
        If bHasSysCtrlFocus Then
            PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                       szFontName, _
                                       sFontSize, nFontWeight, sY, lTxtHgt, _
                                       tListCont, 1)
        End If
        PrintPage02ConfigMivanexList(objGraphics, rectMargin, _
                                   szFontName, _
                                   sFontSize, nFontWeight, sY, lTxtHgt, _
                                   tList, nMultQuant)
    End Sub

    ''' <summary>
    ''' Page 3 hands a copy of the full margin rectangle to the Mivanex drawing routine, which draws
    ''' the whole system layout.
    ''' </summary>
    Private Sub PrintPage03ConfigMivanex(ByVal objGraphics As System.Drawing.Graphics, _
                                       ByVal rectMargin As System.Drawing.Rectangle, _
                                       ByRef lSystem As Integer, _
                                       ByVal szFontName As String, _
                                       ByVal sFontSize As Single, _
                                       ByRef sY As Single)

        Dim rectPage3 As System.Drawing.Rectangle

        rectPage3 = New Rectangle(rectMargin.X, rectMargin.Y, _
                                  rectMargin.Width, rectMargin.Height)

        SystemMivanexConfiguration.Mivanex_PrintDrawSystem(objGraphics, rectPage3, lSystem, 100, 120, 20)

    End Sub

    ''' <summary>
    ''' Adds a section gap, prints a bold caption two sizes up, and passes back that caption's
    ''' height. The list that follows uses it for its first step.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexSubHeader(ByVal objGraphics As System.Drawing.Graphics, _
                                                ByVal rectMargin As System.Drawing.Rectangle, _
                                                ByVal szFontName As String, _
                                                ByVal sFontSize As Single, _
                                                ByRef sY As Single, _
                                                ByRef lTxtHgt As Integer, _
                                                ByVal szCaption As String)

        sY += SECT_GAP
        lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize + 2, FontStyle.Bold, TXT_COL1o3_LEFT, sY, StringAlignment.Near, szCaption)
    End Sub

    ''' <summary>
    ''' Prints a two-column list: part description at the left, quantity plus mapped part number at
    ''' x = 290. Each row moves sY by the height of its description line.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexList(ByVal objGraphics As System.Drawing.Graphics, _
                                           ByVal rectMargin As System.Drawing.Rectangle, _
                                           ByVal szFontName As String, _
                                           ByVal sFontSize As Single, _
                                           ByVal nFontWeight As Integer, _
                                           ByRef sY As Single, _
                                           ByRef lTxtHgt As Integer, _
                                           ByVal tList As List(Of String), _
                                           ByVal nQuantity As Integer)

        Dim caption As String
        Dim data As String
        Dim szPrt As String = ""
        Dim szQuant As String
        ' The quantity prefix is formatted once and reused for every entry. A quantity of 1 gives
        ' "1x   ".
        szQuant = Format(nQuantity, FMT_QUANT)

        ' The first row sits 1.25 of the sub-header's height below it. After that, lTxtHgt is
        ' overwritten with the row height.
        sY += (lTxtHgt * H2_UNDER_SF)
        For i As Integer = 0 To tList.Count - 1
            data = tList(i)
            szPrt = Customisation.CustomPartNos_UIOnly(data)
            caption = SystemMivanexConfiguration.Mivanex_PartDesc(data)

            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL1o3_LEFT, sY, StringAlignment.Near, caption)
            If data <> "  " Then 'Blank spacer entries get no quantity
                szPrt = szQuant & szPrt
            End If
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL2o2_LEFT_magx, sY, StringAlignment.Near, szPrt)

            sY += lTxtHgt
        Next i
    End Sub

    ''' <summary>
    ''' Same list as PrintPage02ConfigMivanexList, with structure and level columns added in front.
    ''' Columns are at 25, 100, 225 and 450, and entries come from MivanexPartPrint records.
    ''' </summary>
    Private Sub PrintPage02ConfigMivanexListPart(ByVal objGraphics As System.Drawing.Graphics, _
                                               ByVal rectMargin As System.Drawing.Rectangle, _
                                               ByVal szFontName As String, _
                                               ByVal sFontSize As Single, _
                                               ByVal nFontWeight As Integer, _
                                               ByRef sY As Single, _
                                               ByRef lTxtHgt As Integer, _
                                               ByVal tList As List(Of MivanexPartPrint), _
                                               ByVal nQuantity As Integer)

        Dim caption As String
        Dim data As String
        Dim D_PrintSTAR As MivanexPartPrint
        Dim szPrt As String = ""
        Dim szQuant As String
        szQuant = Format(nQuantity, FMT_QUANT)

        sY += (lTxtHgt * H2_UNDER_SF)
        For i As Integer = 0 To tList.Count - 1
            D_PrintSTAR = tList(i)
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL1oMivanex, sY, StringAlignment.Near, D_PrintSTAR.szStructure)
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL2oMivanex, sY, StringAlignment.Near, D_PrintSTAR.szLevel)
            data = tList(i).szPartCode
            szPrt = Customisation.CustomPartNos_UIOnly(data)
            caption = SystemMivanexConfiguration.Mivanex_PartDesc(data)

            lTxtHgt = PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL3oMivanex, sY, StringAlignment.Near, caption)
            If data <> "  " Then
                szPrt = szQuant & szPrt
            End If
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, nFontWeight, TXT_COL4oMivanex, sY, StringAlignment.Near, szPrt)

            sY += lTxtHgt
        Next i
    End Sub

    ''' <summary>
    ''' Prints up to three MagX parts lists, each under its own heading: key optomechanics always,
    ''' then the light chain and the filter units when their fill routines return True. Each row
    ''' shows a caption and part numbers.
    ''' </summary>
    Private Sub PrintPage02ConfigMagX(ByVal objGraphics As System.Drawing.Graphics, _
                                      ByVal rectMargin As System.Drawing.Rectangle, _
                                      ByRef lSystem As Integer, _
                                      ByVal szFontName As String, _
                                      ByVal sFontSize As Single, _
                                      ByRef sY As Single)

        Dim nHeightTextLine As Integer
        Dim fontStyle As System.Drawing.FontStyle = FontStyle.Regular

        Dim caption As String = ""
        Dim data As String = ""

        Dim i_Stop As Integer
        Dim i As Integer

        Dim partList() As String
        Dim captList() As String
        Dim costList() As Single

        ReDim partList(0)
        ReDim captList(0)
        ReDim costList(0)

        ' The arrays are reset before each fill, so a group never shows rows left over from the
        ' previous group.
        PrintPage02PrepArrays(partList, captList, costList)

        SystemMagXConfiguration.PrintMagX_CAToObj(lSystem, partList, captList, costList)

        ' The list starts at the same fixed offset as the page-1 Specifications section, whatever
        ' the header left in sY.
        sY = 120

        nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, TXT_COL1o2_LEFT, sY, StringAlignment.Near, "mag.x key optomechanics")
        sY = sY + (nHeightTextLine * H2_UNDER_SF)

        i = 0
        i_Stop = UBound(captList)
        ' Rows run from 0 to the upper bound of captList. partList is read at the same index, so
        ' it must be at least as long.
        For i = 0 To i_Stop
            nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o2_LEFT, sY, StringAlignment.Near, captList(i))
            PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT_magx, sY, StringAlignment.Near, partList(i))
            sY = sY + nHeightTextLine
        Next i

        PrintPage02PrepArrays(partList, captList, costList)
        ' The light-chain section, with its gap and heading, is printed only when the fill routine
        ' returns True.
        If SystemMagXConfiguration.PrintMagX_Gr2LightChain(lSystem, partList, captList, costList) Then
            sY = sY + (SECT_GAP_P2_MAGX)

            nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, TXT_COL1o2_LEFT, sY, StringAlignment.Near, "mag.x light chain")
            sY = sY + (nHeightTextLine * H2_UNDER_SF)
            i_Stop = UBound(captList)
            For i = 0 To i_Stop
                nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o2_LEFT, sY, StringAlignment.Near, captList(i))
                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT_magx, sY, StringAlignment.Near, partList(i))
                sY = sY + (nHeightTextLine)
            Next i
        End If

        PrintPage02PrepArrays(partList, captList, costList)

        If SystemMagXConfiguration.PrintMagX_Gr3FilterPair(lSystem, partList, captList, costList) = True Then
            sY = sY + (SECT_GAP_P2_MAGX)

            nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize + H2_Font_INCR, FontStyle.Bold, TXT_COL1o2_LEFT, sY, StringAlignment.Near, "mag.x filter unit[s]")
            sY = sY + (nHeightTextLine * H2_UNDER_SF)
            i_Stop = UBound(captList)
            For i = 0 To i_Stop
                nHeightTextLine = PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL1o2_LEFT, sY, StringAlignment.Near, captList(i))
                PrintText(objGraphics, rectMargin, szFontName, sFontSize, fontStyle, TXT_COL2o2_LEFT_magx, sY, StringAlignment.Near, partList(i))
                sY = sY + (nHeightTextLine)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Shrinks all three arrays to a single element, ready for the next fill routine.
    ''' </summary>
    Private Sub PrintPage02PrepArrays(ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single)

        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)

    End Sub

    ''' <summary>
    ''' Forwards the text and position to the printer wrapper's PrintText.
    ''' </summary>
    Private Sub PrintResStringAPI(ByRef cPrinter As cPrinterAPI, ByRef sX As Single, ByRef sY As Single, ByRef sztext As String)

        cPrinter.PrintText(sztext, sX, sY)

    End Sub

#Region "PRIMARY PRINT ROUTINES BORDER; TEXT, ARCS RECTS"

    Private Sub PrintRect(ByVal objGraphics As System.Drawing.Graphics, _
                          ByVal rectBox As Rectangle, _
                          ByVal penBorder As System.Drawing.Pen)

        objGraphics.DrawRectangle(penBorder, rectBox)

    End Sub

    Private Sub PrintRectFill(ByVal objGraphics As System.Drawing.Graphics, _
                              ByVal rectBox As Rectangle, _
                              ByVal brushToFill As System.Drawing.Brush)

        objGraphics.FillRectangle(brushToFill, rectBox)

    End Sub

    ''' <summary>
    ''' Fills first and outlines second, so the border is drawn on top of the fill.
    ''' </summary>
    Private Sub PrintRectFill(ByVal objGraphics As System.Drawing.Graphics, _
                              ByVal rectBox As Rectangle, _
                              ByVal penBorder As System.Drawing.Pen, _
                              ByVal brushToFill As System.Drawing.Brush)

        objGraphics.FillRectangle(brushToFill, rectBox)
        objGraphics.DrawRectangle(penBorder, rectBox)

    End Sub

    ''' <summary>
    ''' Draws one line of text at (lXCurr, lYCurr) relative to the margin's top-left corner and
    ''' returns the height of one line, which callers add to sY. Single offsets passed in are
    ''' rounded to whole units.
    ''' </summary>
    Private Function PrintText(ByVal objGraphics As System.Drawing.Graphics, _
                               ByVal rectMargin As System.Drawing.Rectangle, _
                               ByVal szFontName As String, _
                               ByVal sFontSize As Single, _
                               ByVal nFontWeight As FontStyle, _
                               ByVal lXCurr As Integer, _
                               ByVal lYCurr As Integer, _
                               ByVal lAlignment As System.Drawing.StringAlignment, _
                               ByVal szText As String) As Integer

        Dim fontText As System.Drawing.Font
        Dim brushText As System.Drawing.Brush
        Dim lWidth As Integer
        Dim lHeight As Integer
        Dim rectDestHead As Drawing.Rectangle
        Dim stringFormat As System.Drawing.StringFormat

        ' A new font is built and disposed on every call, so callers only keep the name, size and
        ' style.
        fontText = New Font(szFontName, sFontSize, nFontWeight)

        brushText = Brushes.Black
        stringFormat = New StringFormat(StringFormatFlags.NoClip)
        ' The text box is always 600 wide and one line plus 20% tall. Text wider than 600
        ' wraps, and the extra lines fall outside the box. Without NoClip Mono prints no text.
        lWidth = 600
        lHeight = CInt(fontText.GetHeight * 1.2)

        ' The box is placed around x according to the alignment. Far ends the 600-wide box at x,
        ' so text ends at x. Center spans 300 either side of x. Near starts the box at x.
        Select Case lAlignment
            Case StringAlignment.Far
                rectDestHead = New Rectangle(CInt(rectMargin.Left + lXCurr - lWidth), _
                                             CInt(rectMargin.Top + lYCurr), lWidth, lHeight)
            Case StringAlignment.Center
                rectDestHead = New Rectangle(CInt(rectMargin.Left + lXCurr - (lWidth / 2)), _
                                             CInt(rectMargin.Top + lYCurr), lWidth, lHeight)
            Case StringAlignment.Near
                rectDestHead = New Rectangle(CInt(rectMargin.Left + lXCurr), _
                                             CInt(rectMargin.Top + lYCurr), lWidth, lHeight)
        End Select

        stringFormat.Alignment = lAlignment
        objGraphics.DrawString(szText, fontText, brushText, rectDestHead, stringFormat)
        stringFormat.Dispose()
        fontText.Dispose()
        ' The returned height covers one line only. Text that wraps inside the 600-wide box uses
        ' more space than this.
        Return lHeight
    End Function

    ''' <summary>
    ''' Draws text wrapped inside the given absolute rectangle. NoClip lets anything that overflows
    ''' still print.
    ''' </summary>
    Private Function PrintTextIntoBox(ByVal objGraphics As System.Drawing.Graphics, _
                                      ByVal rectBoxText As Rectangle, _
                                      ByVal szFontName As String, _
                                      ByVal sFontSize As Single, _
                                      ByVal nFontWeight As FontStyle, _
                                      ByVal lAlignment As System.Drawing.StringAlignment, _
                                      ByVal szText As String) As Integer

        Dim fontText As System.Drawing.Font
        Dim brushText As System.Drawing.Brush
        Dim lHeight As Integer
        Dim stringFormat As System.Drawing.StringFormat

        fontText = New Font(szFontName, sFontSize, nFontWeight)

        brushText = Brushes.Black
        stringFormat = New StringFormat(StringFormatFlags.NoClip)
        ' Like PrintText, this returns the height of one line rather than the height of the
        ' wrapped block.
        lHeight = CInt(fontText.GetHeight * 1.2)
        stringFormat.Alignment = lAlignment
        objGraphics.DrawString(szText, fontText, brushText, rectBoxText, stringFormat)
        stringFormat.Dispose()
        fontText.Dispose()
        Return lHeight
    End Function

#End Region
#End Region

#End Region 'Print Page main end
#End Region
#End Region

    ''' <summary>
    ''' One extension-tube row as filled by SysCaptionExtTubesSorted and printed by
    ''' PrintCompExtTubes. nUnits becomes the quantity column.
    ''' </summary>
    Public Structure ExtTubeDesc
        Public nUnits As Short
        Public szCapt As String
        Public szLen As String
        Public szPartNos As String
        Public szDrgKey As String

        ''' <summary>
        ''' Clears the four strings to empty; nUnits keeps its current value.
        ''' </summary>
        Public Sub initialize()
            szCapt = ""
            szDrgKey = ""
            szLen = ""
            szPartNos = ""
        End Sub
    End Structure

    ''' <summary>
    ''' One row of the Mivanex optics list: part code, structure label and level, printed in the
    ''' four-column layout.
    ''' </summary>
    Public Structure MivanexPartPrint
        Public szPartCode As String
        Public szStructure As String
        Public szLevel As String

        Public Sub New(ByVal iszPartCode As String, ByVal iszStructure As String, ByVal iszLevel As String)
            szPartCode = iszPartCode
            szStructure = iszStructure
            szLevel = iszLevel
        End Sub

        ''' <summary>
        ''' Sets only the part code; szStructure and szLevel keep their default values.
        ''' </summary>
        Public Sub New(ByVal iszPartCode As String)
            szPartCode = iszPartCode
        End Sub
    End Structure

    Public Enum PrintBitMap As Integer
        enPBM_Left = 0
        enPBM_Sym = 1
        enPBM_Right = 2
        enPBM_Box = 3
    End Enum

    ''' <summary>
    ''' Values 0 to 6 follow the nXLHS slots in Print2SpecsSchematic, from Object label and object
    ''' line, through lens front, flange and back, to image line and Image label.
    ''' </summary>
    Private Enum SCHX As Integer
        X_0_OBJ_TEXT = 0
        X_1_OBJ_LINE = 1
        X_2_LENS_LH = 2
        X_3_LENS_FLANGE = 3
        X_4_LENS_RH = 4
        X_5_IMG_LINE = 5
        X_6_IMG_TEXT = 6
    End Enum

    ''' <summary>
    ''' Values 0 to 6 follow the nY slots in Print2SpecsSchematic: top, dimension row, object top,
    ''' lens top, axis, lens bottom and object bottom.
    ''' </summary>
    Private Enum SCHY As Integer
        Y_0_TOP = 0
        Y_1_DIM = 1
        Y_2_OBJ_TOP = 2
        Y_3_LENS_TOP = 3
        Y_4_AXIS = 4
        Y_5_LENS_BOT = 5
        Y_6_OBJ_BOT = 6
    End Enum

End Module
