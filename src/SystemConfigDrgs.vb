Option Strict On
Option Explicit On

Friend Module SystemConfigDrgs

    ''' <summary>
    ''' Returns True whenever any picture is loaded, including the placeholder. It returns False
    ''' only when the placeholder resource is missing as well.
    ''' </summary>
    Public Function MX_DrawEleGraphicFind(ByVal szPartNos As String, ByRef objCompPic As Image) As Boolean
        'Attempts to find picture for drawing a single MagX Part - Lens Individual or Camera Adapter Individual.
        'Tries Grouped item as fallback - possible if a nest of items included in lens individual e.g. "LK04seg01L: Lens Nest Focus 40mm. Lens UVC Barrel, Adjustable...."
        'Returns False if no graphic found.
        'Picture drg keys are:
        'partno_Individ; partno_Grouped.

        Dim szDrgKey As String

        szDrgKey = MX_DrgKeyEleIndiv(szPartNos)
        ' A Nothing or empty key compares equal to Nothing here, so it goes straight to the
        ' placeholder without trying the grouped key.
        If szDrgKey <> Nothing Then
            objCompPic = CType(My.Resources.ResourceManager.GetObject(szDrgKey), Image)
            ' A key that names no resource falls through to the grouped key.
            If Not objCompPic Is Nothing Then Return True
        Else
            Return MX_DrawEleGraphicFindFallBack(objCompPic)
        End If

        'Try Grouped picture

        szDrgKey = MX_DrgKeyEleGrouped(szPartNos)
        objCompPic = CType(My.Resources.ResourceManager.GetObject(szDrgKey), Image)
        If Not objCompPic Is Nothing Then Return True

        Return MX_DrawEleGraphicFindFallBack(objCompPic)

    End Function

    Private Function MX_DrawEleGraphicFindFallBack(ByRef objCompPic As Image) As Boolean
        'Gets fallBack picture. This indicates mxCode not found in the partnos field for MagX element.
        Dim szDrgKey As String

        szDrgKey = "t99_NoPic175"
        objCompPic = CType(My.Resources.ResourceManager.GetObject(szDrgKey), Image)
        If Not objCompPic Is Nothing Then Return True

        Return False

    End Function

    Public Function ScaleImage(ByVal OldImage As Image, ByVal TargetHeight As Integer, ByVal TargetWidth As Integer) As Image
        'Scales both the WIDTH & HEIGHT of the image without distorting the image
        Dim NewHeight As Integer
        Dim NewWidth As Integer
        'Start assuming that the width of the acquired image is the limiting scale of the image
        NewHeight = TargetHeight 'Target height value
        ' The / operator gives a Double, so nothing is truncated before CInt. Example: a 200x100
        ' image with target height 50 and width 80 gives width 100, which exceeds 80, so the
        ' result is 80x40. A zero-sized source makes CInt throw.
        NewWidth = CInt(NewHeight / OldImage.Height * OldImage.Width) 'Recalculates width based on orginial aspect ratio
        'Is the scaled width greater than our desired target width
        If NewWidth > TargetWidth Then
            'Width of acquired image is limiting scale, so set to target width and recalc height to maintain aspect ratio
            NewWidth = TargetWidth 'Target width value
            NewHeight = CInt(NewWidth / OldImage.Width * OldImage.Height) 'Recalculates height based on orginial aspect ratio
        End If
        'Now scale the image
        Return New Bitmap(OldImage, NewWidth, NewHeight)

    End Function

    Public Function ScaleImage(ByVal OldImage As Image, ByVal TargetWidth As Integer) As Image
        'Scales the width and height to the target width, preserving the aspect ratio.
        Dim NewHeight As Integer
        Dim NewWidth As Integer

        NewWidth = TargetWidth

        ' The multiplication is done in Integer before the division. Example: 200x100 at width 80
        ' gives 100*80/200 = 40 high.
        NewHeight = CInt(OldImage.Height * TargetWidth / OldImage.Width)
        'Now scale the image
        Return New Bitmap(OldImage, NewWidth, NewHeight)

    End Function

    ''' <summary>Shows imageNew in the picture box and frees the picture it showed before.</summary>
    Public Sub PictureImageReplace(ByVal picDrawing As PictureBox, ByVal imageNew As Image)
        Dim imageOld As Image = picDrawing.Image
        picDrawing.Image = imageNew
        If imageOld IsNot Nothing AndAlso imageOld IsNot imageNew Then imageOld.Dispose()
    End Sub

    ''' <summary>
    ''' Empties a chart's popup menu and frees its old items, and the font each hosted title had.
    ''' </summary>
    Public Sub PopupMenuItemsClear(ByVal mnuPopup As ContextMenuStrip)
        Dim oldItems(mnuPopup.Items.Count - 1) As ToolStripItem
        mnuPopup.Items.CopyTo(oldItems, 0)
        mnuPopup.Items.Clear()
        For Each oldItem As ToolStripItem In oldItems
            If TypeOf oldItem Is ToolStripControlHost Then
                Dim oldFont As Font = DirectCast(oldItem, ToolStripControlHost).Control.Font
                oldItem.Dispose()
                oldFont.Dispose()
            Else
                oldItem.Dispose()
            End If
        Next
    End Sub

    Public Function MX_DrawEleGraphicFindSize(ByVal szDrgKey As String, ByRef objCompPic As Image, _
    ByRef lWidth As Integer, ByRef lHeight As Integer) As Boolean
        'Gets graphic object. Returns False if not found.

        objCompPic = CType(My.Resources.ResourceManager.GetObject(szDrgKey), Image)
        If Not objCompPic Is Nothing Then
            With objCompPic
                lWidth = .Width
                lHeight = .Height
            End With
            Return True
        End If
        Return False

    End Function

    Public Sub MX_DrawText(ByVal szText As String, ByVal objGraphics As Graphics, ByVal objFont As Font, _
                        ByVal objBrush As Brush, ByVal lXCurr As Integer, ByVal lYCurr As Integer, _
                        ByVal lAlignment As StringAlignment)

        ' ** Draws text on current graphics.
        Dim objFormat As StringFormat = New StringFormat
        Dim objRectangleF As Rectangle
        Dim lHeight As Integer
        Dim lWidth As Integer
        ' Text outside this fixed 400 by 14 box is clipped, because the format does not set
        ' NoClip.
        lHeight = 14 : lWidth = 400
        'The LEFT side
        Select Case lAlignment
            Case StringAlignment.Far 'The Far will be the RIGHT side
                ' The box ends at lXCurr, so right-aligned text finishes there. For Center, lXCurr
                ' is mid-box: 500 gives a box from 300 to 700.
                objRectangleF = New Rectangle(lXCurr - lWidth, lYCurr, lWidth, lHeight)
            Case StringAlignment.Center 'Center say
                objRectangleF = New Rectangle(CInt(lXCurr - lWidth / 2), lYCurr, lWidth, lHeight)
            Case StringAlignment.Near  'The Near will be the LEFT side
                objRectangleF = New Rectangle(lXCurr, lYCurr, lWidth, lHeight)
        End Select

        objFormat.Alignment = lAlignment
        objGraphics.DrawString(szText, objFont, objBrush, objRectangleF, objFormat)

        objFormat.Dispose()

    End Sub
    Public Sub MX_DrawText(ByVal szText As String, ByVal objGraphics As Graphics, ByVal objFont As Font, _
                        ByVal objBrush As Brush, ByVal objLayoutRect As Rectangle, ByVal lAlignVert As StringAlignment, _
                        ByVal lAlignHoriz As StringAlignment)
        ' ** Draws text on current graphics in area defined by Rectanle.
        Dim objFormat As StringFormat = New StringFormat

        ' Alignment is the horizontal setting and LineAlignment the vertical one, so lAlignVert
        ' places text horizontally and lAlignHoriz vertically.
        objFormat.Alignment = lAlignVert
        objFormat.LineAlignment = lAlignHoriz

        objGraphics.DrawString(szText, objFont, objBrush, objLayoutRect, objFormat)

        objFormat.Dispose()
    End Sub

End Module
