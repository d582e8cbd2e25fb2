' Reads formatting and content facts from the Word document in the shared oDocument field and
' turns them into display strings, mostly Chinese labels or values in centimetres, points or
' percent. The section getters assign the shared oSection and oRange fields and select the
' section's range, so each call also moves Word's visible selection. The shape getters take a
' 1-based index into the document's floating Shapes collection, return "" for an index past the
' end, and pass Word's numeric codes to the Name... lookup functions further down. Most getters
' trap any Word error with On Error and return "" or 0, so a caller cannot tell a failure from an
' empty value.
Imports Microsoft.VisualBasic.Constants
Imports Microsoft.Office.Interop.Word
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class clsWordLib

    ''' <summary>
    ''' Right indent of the paragraphs in section iSection, from points to centimetres with two
    ''' decimals: 56.7 pt / 28.35 = 2 gives "2.00cm". A section number outside Sections.Count, or
    ''' any other COM error, goes to the handler and returns "".
    ''' </summary>
    Public Function getSectionFormatRightIndent(ByVal iSection As Integer) As String
        On Error GoTo ErrorHandler
        'RightIndent 右邊界 28.35是cm
        'FirstLineIndent 首行偏離相對量
        'LeftIndent 左邊界
        'Alignment  1置中
        oSection = oDocument.Sections.Item(iSection)
        oRange = oSection.Range
        ' Selecting changes only what the user sees; the value below is read from oRange, not from
        ' the selection.
        oRange.Select()


        ' The "#0.00" pattern keeps at least one digit before the point and exactly two after it,
        ' so 14.175 pt gives "0.50cm" and not ".50cm".
        Return Format(oRange.ParagraphFormat.RightIndent / 28.35, "#0.00").ToString & "cm"


' Normal flow returns before this label, so only a trapped error gets here.
ErrorHandler:
        Return ""

    End Function

    ''' <summary>
    ''' Same steps as getSectionFormatRightIndent, but reads FirstLineIndent.
    ''' </summary>
    Public Function getSectionFormatFirstLineIndent(ByVal iSection As Integer) As String
        On Error GoTo ErrorHandler
        'RightIndent 右邊界 28.35是cm
        'FirstLineIndent 首行偏離相對量
        'LeftIndent 左邊界
        'Alignment  1置中
        oSection = oDocument.Sections.Item(iSection)
        oRange = oSection.Range
        oRange.Select()


        ' FirstLineIndent is measured from the left indent, so a hanging indent is negative:
        ' -28.35 pt gives "-1.00cm".
        Return Format(oRange.ParagraphFormat.FirstLineIndent / 28.35, "#0.00").ToString & "cm"

ErrorHandler:
        Return ""

    End Function

    ''' <summary>
    ''' Common art-border width of section 1 as "Npt". It returns a value only when all four sides
    ''' agree, and "" on the first mismatch or on an error. Side 1 (left) is the reference, and
    ''' sides 2 to 4 are compared with it through getSectionsBordersArtWidthSingle. Widths 10, 10,
    ''' 10, 10 give "10pt"; 10, 10, 12, 10 give "" at side 3.
    ''' </summary>
    Public Function getSectionsBordersArtWidth() As String
        '回傳所有邊框寬度
        On Error GoTo ErrorHandler
        Dim myVal As Integer
        Dim myValNext As Integer
        Dim myTestIndex As Integer
        ' Starts at 2 because side 1 is read into myVal before the loop as the reference.
        myTestIndex = 2

        ' The helper assigns oSection and oRange again on every call, so these three lines only
        ' fix the state before side 1 is read.
        oSection = oDocument.Sections.Item(1)
        oRange = oSection.Range
        oRange.Select()

        myVal = getSectionsBordersArtWidthSingle(1)
        ' Runs for sides 2, 3 and 4 and leaves the loop with myTestIndex at 5, unless a mismatch
        ' returns first.
        While myTestIndex <= 4
            myValNext = getSectionsBordersArtWidthSingle(myTestIndex)
            If myVal <> myValNext Then
                Return ""
            End If
            myTestIndex = myTestIndex + 1
        End While

        ' Only reached when no side differed, so myValNext (side 4) equals every other side. The
        ' helper returns 0 for a side that fails, so four failing sides give "0pt" rather than "".
        Return myValNext.ToString & "pt"

ErrorHandler:
        Return ""
    End Function
    ''' <summary>
    ''' Maps 1 to 4 onto left, bottom, top and right and returns that border's ArtWidth for section
    ''' 1. Callers only care that all four sides get visited, not in which order. An index outside 1
    ''' to 4 leaves myWdBorderType at 0, and that 0 is passed to Borders unchanged.
    ''' </summary>
    Private Function getSectionsBordersArtWidthSingle(ByVal wdBorderIndex As Integer) As Integer
        '20161211

        On Error GoTo ErrorHandler
        Dim myWdBorderType As Integer

        oSection = oDocument.Sections.Item(1)
        oRange = oSection.Range
        oRange.Select()
        Select Case wdBorderIndex
            Case 1
                myWdBorderType = WdBorderType.wdBorderLeft
            Case 2
                myWdBorderType = WdBorderType.wdBorderBottom
            Case 3
                myWdBorderType = WdBorderType.wdBorderTop
            Case 4
                myWdBorderType = WdBorderType.wdBorderRight
        End Select
        'wdBorderTop    -1
        'wdBorderLeft   -2
        'wdBorderBottom -3
        'wdBorderRight  -4
        Return oSection.Borders(myWdBorderType).ArtWidth
' A failure counts as width 0, which getSectionsBordersArtWidth then compares like any real width.
ErrorHandler:
        Return 0

    End Function

    ''' <summary>
    ''' The same all-sides-equal test as getSectionsBordersArtWidth, applied to ArtStyle, but it
    ''' returns the raw style number instead of a string. Here 0 stands for a mismatch, for an
    ''' error, and for four sides that really have style 0, so a caller cannot tell these three
    ''' cases apart.
    ''' </summary>
    Public Function getSectionsBordersArtStyle() As Integer
        '回傳所有邊框的style
        On Error GoTo ErrorHandler
        Dim myVal As Integer
        Dim myValNext As Integer
        Dim myTestIndex As Integer
        myTestIndex = 2

        oSection = oDocument.Sections.Item(1)
        oRange = oSection.Range
        oRange.Select()

        ' Side 1 (left) is the reference that sides 2 to 4 must match.
        myVal = getSectionsBordersArtStyleSingle(1)
        While myTestIndex <= 4
            myValNext = getSectionsBordersArtStyleSingle(myTestIndex)
            If myVal <> myValNext Then
                Return 0
            End If
            myTestIndex = myTestIndex + 1
        End While

        ' Reached only when every side matched, so this is the style shared by all four sides.
        Return myValNext

ErrorHandler:
        Return 0

    End Function
    ''' <summary>
    ''' Counterpart of getSectionsBordersArtWidthSingle: same index-to-side mapping, but reads
    ''' ArtStyle. Its error value of 0 feeds into the caller's comparison.
    ''' </summary>
    Private Function getSectionsBordersArtStyleSingle(ByVal wdBorderIndex As Integer) As Integer
        '20161211
        On Error GoTo ErrorHandler
        Dim myWdBorderType As Integer

        oSection = oDocument.Sections.Item(1)
        oRange = oSection.Range
        oRange.Select()
        Select Case wdBorderIndex
            Case 1
                myWdBorderType = WdBorderType.wdBorderLeft
            Case 2
                myWdBorderType = WdBorderType.wdBorderBottom
            Case 3
                myWdBorderType = WdBorderType.wdBorderTop
            Case 4
                myWdBorderType = WdBorderType.wdBorderRight
        End Select
        'wdBorderTop    -1
        'wdBorderLeft   -2
        'wdBorderBottom -3
        'wdBorderRight  -4

        Return oSection.Borders(myWdBorderType).ArtStyle

ErrorHandler:
        Return 0
    End Function

    ''' <summary>
    ''' Font name over the whole range of section 1. Format with an empty pattern simply returns the
    ''' name as a String. Any error returns "".
    ''' </summary>
    Public Function getSectionsFontName() As String
        On Error GoTo ErrorHandler

        oSection = oDocument.Sections.Item(1)
        oRange = oSection.Range
        oRange.Select()
        Return Format(oRange.Font.Name, "")

ErrorHandler:
        Return ""

    End Function

    ''' <summary>
    ''' Text of the sentence at the start of page myPage. It spans the range from the first
    ''' paragraph to the last, jumps to the page with GoTo, then widens the collapsed result to the
    ''' whole sentence around it. No error trap is set here, so a Word error reaches the caller.
    ''' </summary>
    Public Function GetPageSentence(ByVal myPage As String) As String
        Dim mystart As Integer
        Dim myRange As Word.Range
        Dim Pcnt As Integer
        Pcnt = oDocument.Paragraphs.Count

        ' The range runs from the start of paragraph 1 to the end of the last paragraph, so GoTo
        ' searches the main text.
        oRange = oDocument.Range(oDocument.Paragraphs(1).Range.Start, oDocument.Paragraphs(Pcnt).Range.End)

        mystart = oRange.Information(WdInformation.wdNumberOfPagesInDocument)


        '字串
        myRange = oRange.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToAbsolute, myPage)
        ' Expand grows the range to the full sentence that holds the page's first character. That
        ' sentence can start on the page before.
        myRange.Expand(WdUnits.wdSentence)

        Return myRange.Text
    End Function

    Public Function zz_getShapes_TEST(ByVal p As Integer) As String
        On Error GoTo ErrorHandler

        Dim er As Object = oDocument.InlineShapes.Item(1)
        Return er.Range.bold.ToString

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Source file name of linked inline shape p. This getter indexes InlineShapes, the pictures
    ''' that sit in the line of text, so its p counts differently from the Shapes index used by the
    ''' getters below. Any error reading the link ends in the handler as "".
    ''' </summary>
    Public Function getShapesLinkFormatSourceName(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        ' Only the upper bound is checked. A p of 0 or less reaches Item, fails there and ends in
        ' the handler.
        If p > oDocument.InlineShapes.Count Then
            Return ""
        End If
        '20130602 Shape源檔名
        Return oDocument.InlineShapes.Item(p).LinkFormat.SourceName

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Names read here are the ones GetShapesPictureIndex_ShapesName compares against.
    ''' </summary>
    Public Function getShapesName(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        ' This guard, repeated at the top of each Shapes getter below, returns "" for an index
        ' past the end without calling Item. A p of 0 or less still goes to Item, fails, and ends
        ' in the handler.
        If p > oDocument.Shapes.Count Then Return ""
        Return oDocument.Shapes.Item(p).Name

ErrorHandler:
        Return ""

    End Function
    Public Function GetShapesType(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' The MsoShapeType name, such as msoPicture or msoTextBox.
        Return oDocument.Shapes.Item(p).Type.ToString

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Returned as the enum member name, with no Chinese label, unlike the colour, alignment and
    ''' wrap getters.
    ''' </summary>
    Public Function getShapesAutoShapeType(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return oDocument.Shapes.Item(p).AutoShapeType.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesWidth(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Points to centimetres, as for the page and paragraph getters: 85.05 pt gives "3.00cm".
        Return Format(oDocument.Shapes.Item(p).Width / 28.35, "0.00") & "cm"

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Same conversion as getShapesWidth: 42.525 pt gives "1.50cm".
    ''' </summary>
    Public Function getShapesHeight(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return Format(oDocument.Shapes.Item(p).Height / 28.35, "0.00") & "cm"

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Plain conversion. A shape placed by alignment stores a WdShapePosition code in Left, and
    ''' this getter divides that code as if it were points. getShapesLeftAllocate names such codes
    ''' instead.
    ''' </summary>
    Public Function getShapesLeft(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return Format(oDocument.Shapes.Item(p).Left / 28.35, "0.00") & "cm"

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Top is measured from the reference that getShapesRelativeVerticalPosition reports, so the
    ''' two values belong together.
    ''' </summary>
    Public Function getShapesTop(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return Format(oDocument.Shapes.Item(p).Top / 28.35, "0.00") & "cm"

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Enum member name of the reference (page, margin, column and so on) that Left is measured
    ''' from.
    ''' </summary>
    Public Function getShapesRelativeHorizontalPosition(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return oDocument.Shapes.Item(p).RelativeHorizontalPosition.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesRelativeVerticalPosition(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return oDocument.Shapes.Item(p).RelativeVerticalPosition.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesWrapFormatType(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' An unknown wrap code gives "" here, the same answer as a bad index or an error, so ""
        ' alone does not tell these cases apart.
        Return NameWrapFormatType(oDocument.Shapes.Item(p).WrapFormat.Type, 0)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameOrientation(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Returned as the enum name. NameContentOrientation and nameTextOrientation are not
        ' applied here.
        Return oDocument.Shapes.Item(p).TextFrame.Orientation.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeText(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Any error reading the frame's text, such as a shape that holds no text, ends in the
        ' handler as "".
        Return oDocument.Shapes.Item(p).TextFrame.TextRange.Text

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeFontName(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return oDocument.Shapes.Item(p).TextFrame.TextRange.Font.Name

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeFontBold(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Font.Bold is an integer code in Word (-1 for true, 0 for false). The conversion to
        ' NameFontBold's Boolean parameter turns any nonzero value into True, so every code other
        ' than 0 is labelled bold.
        Return NameFontBold(oDocument.Shapes.Item(p).TextFrame.TextRange.Font.Bold)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeFontColor(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Font.Color is a WdColor integer, named through NameColor's table. A value missing from
        ' that table comes back as its catch-all label.
        Return NameColor(oDocument.Shapes.Item(p).TextFrame.TextRange.Font.Color)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeFontSize(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Size.ToString follows the current culture, so a half-point size such as 10.5 may be
        ' written with a comma instead of a point.
        Return oDocument.Shapes.Item(p).TextFrame.TextRange.Font.Size.ToString & "pt"

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextFrameTextRangeAlignment(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' NameAlignment names codes 0 to 4; any other alignment code comes back as its default
        ' label 排列不一致.
        Return NameAlignment(oDocument.Shapes.Item(p).TextFrame.TextRange.ParagraphFormat.Alignment)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextEffectText(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Only WordArt has a TextEffect; any other shape lands in the handler.
        Return oDocument.Shapes.Item(p).TextEffect.Text

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextEffectFontName(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Any shape that is not WordArt fails here, as in getShapesTextEffectText, and returns "".
        Return oDocument.Shapes.Item(p).TextEffect.FontName

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextEffectFontsize(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' FontSize is already in points, so no division is applied.
        Return oDocument.Shapes.Item(p).TextEffect.FontSize.ToString & "pt"

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextEffectFontbold(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' FontBold is an MsoTriState. After conversion to Boolean, msoTrue (-1) gives 加粗 and
        ' msoFalse (0) gives 正常. The mixed state is also nonzero, so it reads as 加粗.
        Return NameFontBold(oDocument.Shapes.Item(p).TextEffect.FontBold)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesTextEffectPresetTextEffect(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' The MsoPresetTextEffect name, such as msoTextEffect3 or msoTextEffectMixed.
        Return oDocument.Shapes.Item(p).TextEffect.PresetTextEffect.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesFillForeColor(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Fill colour RGB uses the same integer layout as Word colours, red in the low byte, so
        ' NameColor's table applies: 255 gives 紅色.
        Return NameColor(oDocument.Shapes.Item(p).Fill.ForeColor.RGB)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesLineForeColor(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Line colours go through the same NameColor table as fill and font colours.
        Return NameColor(oDocument.Shapes.Item(p).Line.ForeColor.RGB)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesLineBackColor(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        Return NameColor(oDocument.Shapes.Item(p).Line.BackColor.RGB)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesLineDashStyle(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Returned as the MsoLineDashStyle member name.
        Return oDocument.Shapes.Item(p).Line.DashStyle.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesLineStyle(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Returned as the MsoLineStyle member name, not passed through NameLineStyle.
        Return oDocument.Shapes.Item(p).Line.Style.ToString

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesLineWeight(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Line weight is already in points, so no 28.35 division: 0.75 gives "0.75pt" and 3 gives
        ' "3.00pt".
        Return Format(oDocument.Shapes.Item(p).Line.Weight, "#0.00") & "pt"

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesFormatColorType(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Only shapes with picture formatting give a code here; any error returns "". The numeric
        ' code is labelled by NamePictureFormatColorType.
        Return NamePictureFormatColorType(oDocument.Shapes.Item(p).PictureFormat.ColorType)

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesFormatBrightness(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Brightness runs from 0 to 1, so 0.5 gives "50%".
        Return Format(oDocument.Shapes.Item(p).PictureFormat.Brightness, "0%")

ErrorHandler:
        Return ""

    End Function
    Public Function getShapesFormatContrast(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' Same 0-to-1 scale as brightness: the "0%" pattern multiplies by 100, so 0.25 gives
        ' "25%".
        Return Format(oDocument.Shapes.Item(p).PictureFormat.Contrast, "0%")

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Left placement of shape p: an aligned shape stores a WdShapePosition in Left, which is named;
    ''' otherwise the distance in centimetres.
    ''' </summary>
    Public Function getShapesLeftAllocate(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        If p > oDocument.Shapes.Count Then Return ""
        ' The WdShapePosition members are whole numbers, so a Single holding one of them matches a
        ' Case below exactly.
        Dim myLeft As Single = oDocument.Shapes.Item(p).Left
        Select Case myLeft
            Case WdShapePosition.wdShapeLeft
                Return "靠左"
            Case WdShapePosition.wdShapeCenter
                Return "置中"
            Case WdShapePosition.wdShapeRight
                Return "靠右"
            Case WdShapePosition.wdShapeInside
                Return "內側"
            Case WdShapePosition.wdShapeOutside
                Return "外側"
        End Select
        ' Any other value is treated as a distance in points: 56.7 gives "2.00cm".
        Return Format(myLeft / 28.35, "0.00") & "cm"

ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Index of the shape named ShapesName (or ShapesName2, the name in another language), 0 when
    ''' neither is found, so each document can look up its own copy of a shape.
    ''' </summary>
    Public Function GetShapesPictureIndex_ShapesName(ByVal ShapesName As String, ByVal ShapesName2 As String) As Integer
        On Error GoTo ErrorHandler
        Dim i As Integer
        ' The scan starts at 1, so the lowest index wins. A shape matching ShapesName2 early in
        ' the list beats a later shape matching ShapesName, because both names are tested on each
        ' shape before moving on.
        For i = 1 To oDocument.Shapes.Count
            If oDocument.Shapes.Item(i).Name = ShapesName Then Return i
            ' The Len test stops an empty second name from matching a shape whose name is empty.
            If Len(ShapesName2) > 0 And oDocument.Shapes.Item(i).Name = ShapesName2 Then Return i
        Next
        ' Shapes is 1-based, so 0 is never a real index and means not found, both here and in the
        ' handler.
        Return 0

ErrorHandler:
        Return 0

    End Function


    ''' <summary>
    ''' Labels an MsoPictureColorType code. Any other code leaves colorTypeName empty, so it returns
    ''' "", the same as the error path.
    ''' </summary>
    Public Function NamePictureFormatColorType(ByVal colorType As Long) As String
        On Error GoTo ErrorHandler
        Dim colorTypeName As String = ""
        Select Case colorType
            Case Microsoft.Office.Core.MsoPictureColorType.msoPictureAutomatic
                colorTypeName = "自動"
            Case Microsoft.Office.Core.MsoPictureColorType.msoPictureBlackAndWhite
                colorTypeName = "黑白"
            Case Microsoft.Office.Core.MsoPictureColorType.msoPictureGrayscale
                colorTypeName = "灰階"
            Case Microsoft.Office.Core.MsoPictureColorType.msoPictureWatermark
                colorTypeName = "刷淡"
            Case Microsoft.Office.Core.MsoPictureColorType.msoPictureMixed
                colorTypeName = "混合"
        End Select
        Return colorTypeName
ErrorHandler:
        Return ""
    End Function
    Public Function GetMainMergeCount() As String
        On Error GoTo ErrorHandler

        ' Only the mail merge fields are counted, so page numbers or dates do not raise the figure.
        Dim myCount As Integer = oDocument.MailMerge.Fields.Count
        ' A count of 0 comes back as "0", so only an error gives "".
        Return myCount.ToString

ErrorHandler:
        Return ""

    End Function

    Public Function GetMainMergeMainDocumentType() As String
        '外表值overloadError

        On Error GoTo ErrorHandler

        ' The main document type belongs to the document's MailMerge object; any failure returns "".
        Return oDocument.MailMerge.MainDocumentType.ToString
ErrorHandler:
        Return ""

    End Function

    ''' <summary>
    ''' Code text of merge field f, for example a MERGEFIELD code with its field name. f is 1-based,
    ''' and an f outside the collection returns "" through the handler.
    ''' </summary>
    Public Function GetMainMergeFieldsCodeText(ByVal f As Integer) As String
        On Error GoTo ErrorHandler

        Return oDocument.MailMerge.Fields(f).Code.Text
ErrorHandler:
        Return ""

    End Function
    ''' <summary>
    ''' Joins the codes of fields f1 to f2 with no separator. Each call to the single-field overload
    ''' traps its own errors, so a bad index inside the span adds "" instead of stopping the loop.
    ''' When f1 is greater than f2 the loop never runs and the result is "".
    ''' </summary>
    Public Function GetMainMergeFieldsCodeText(ByVal f1 As Integer, ByVal f2 As Integer) As String
        On Error GoTo ErrorHandler

        Dim myValue As String = ""

        For i As Integer = f1 To f2
            myValue = myValue & GetMainMergeFieldsCodeText(i)
        Next


        Return myValue
ErrorHandler:
        Return ""

    End Function

    Public Function zzz_getMailMergeDataSource() As String
        'ConnectString
        Dim oMainDocument As MailMerge = oDocument.MailMerge
        Dim mystr As String
        mystr = "MailMerge.Fields.Count:" & oMainDocument.Fields.Count
        mystr = mystr & vbCr & ".MailMerge.Fields(3).Code.Text:" & oDocument.MailMerge.Fields.Item(3).Code.Text

        mystr = mystr & vbCr & ".MailMerge.DataSource.Name.ToString:" & oMainDocument.DataSource.Name
        mystr = mystr & vbCr & ".MailMerge.DataSource.ConnectString:" & oDocument.MailMerge.DataSource.ConnectString
        mystr = mystr & vbCr & ".MailMerge.DataSource.HeaderSourceType:" & oDocument.MailMerge.DataSource.HeaderSourceType

        mystr = mystr & vbCr & ".MailMerge.Destination:" & oDocument.MailMerge.Destination.ToString
        mystr = mystr & vbCr & " oDocument.MailMerge.MainDocumentType:" & oDocument.MailMerge.MainDocumentType
        mystr = mystr & vbCr & " oDocument.MailMerge.LastRecord:" & oDocument.MailMerge.DataSource.LastRecord.ToString

        MsgBox(mystr)
        Return mystr

    End Function


    ''' <summary>
    ''' Names paragraph alignment codes 0 to 4. Every other code, including negative ones, keeps the
    ''' initial label 排列不一致.
    ''' </summary>
    Public Function NameAlignment(ByVal alignmentIndex As Integer) As String
        Dim myName As String = "排列不一致"
        Select Case alignmentIndex
            Case 0
                myName = "靠左"
            Case 1
                myName = "置中"
            Case 2
                myName = "靠右"
            Case 3
                myName = "左右"
            Case 4
                myName = "分散"
        End Select
        Return myName
    End Function

    ''' <summary>
    ''' Names codes 0 to 3 in the order of the Select, so 2 gives 分散 and 3 gives 靠右. Any other code
    ''' gives "".
    ''' </summary>
    Public Function NameAlignVertical(ByVal VerticalIndex As Integer) As String
        'wdAlignVerticalBottom 靠右
        'wdAlignVerticalCenter 置中
        'wdAlignVerticalJustify 分散
        'wdAlignVerticalTop   靠左
        Dim myName As String = ""
        Select Case VerticalIndex
            Case 0
                myName = "靠左"
            Case 1
                myName = "置中"
            Case 2
                myName = "分散"
            Case 3
                myName = "靠右"
        End Select
        Return myName
    End Function

    Public Function NameYesNo(ByVal YesFlag As Boolean) As String
        Dim FontName As String = "是"
        ' IIf returns an Object, which is converted to String on return: True gives 是 and False
        ' gives 否.
        Return IIf(YesFlag = True, "是", "否")
    End Function

    ''' <summary>
    ''' Only two labels exist, because a tri-state or mixed value from Word has already become a
    ''' plain Boolean before it reaches here.
    ''' </summary>
    Public Function NameFontBold(ByVal boldFlag As Boolean) As String
        '加粗
        Dim myName As String = ""
        Return IIf(boldFlag = True, "加粗", "正常")

    End Function

    Public Function nameFontItalic(ByVal ItalicFlag As Boolean) As String
        Return IIf(ItalicFlag = True, "斜體", "正常")
    End Function


    ''' <summary>
    ''' The result depends on p alone. Any code not listed returns "".
    ''' wdWrapNone (3) and wdWrapFront (6) both place the shape in front of text.
    ''' </summary>
    Public Function NameWrapFormatType(ByVal p As Integer, ByVal myOrder As Integer) As String
        'Shape.WrapFormat.Type
        Dim wrapType As String = ""

        'https://msdn.microsoft.com/zh-tw/library/office/ff195771.aspx
        '==============================
        'wdWrapBehind 文字在後
        'wdWrapFront  文字在前
        'wdWrapInline 與文字排列
        'wdWrapNone 無
        'wdWrapSquare 矩形
        'wdWrapThrough 穿透
        'wdWrapTight 緊密
        'wdWrapTopBottom 上及下
        Select Case p
            ' The cases are out of numeric order, but Select matches by value and no code appears
            ' twice, so the order does not change any result.
            Case 0
                wrapType = "矩形"
            Case 1
                wrapType = "緊密"
            Case 7
                wrapType = "與文字排列"
            Case 3, 6
                wrapType = "文字在前"
            Case 2
                wrapType = "穿透"
            Case 4
                wrapType = "上及下"
            Case 5
                wrapType = "文字在後"

        End Select

        Return wrapType


    End Function
    ''' <summary>
    ''' Codes 0, 1 and 3 get fixed labels. The other listed codes set "", so they fall back to
    ''' Str(code) &amp; "線", and Str adds a leading space: 4 gives " 4線". Codes not listed at all
    ''' keep "-", which is nonempty, so 5 returns "-".
    ''' </summary>
    Public Function NameUnderLine(ByVal UnderLine As Integer) As String
        'wdUnderlineDash 虛線
        'wdUnderlineDotDash	網點-虛線
        'wdUnderlineDotDotDash 點-點-虛線
        'wdUnderlineDotted	點
        'wdUnderlineDouble	雙線
        'wdUnderlineNone無
        'wdUnderlineSingle	單線
        'wdUnderlineWavy	波浪線
        'wdUnderlineWavyDouble	波浪雙線
        'wdUnderlineWords	只為單字加底線
        Dim myDesc As String = "-"
        Select Case UnderLine
            Case 0
                myDesc = "無"
            Case 1
                myDesc = "單線"
            Case 2
                myDesc = ""
            Case 3
                myDesc = "雙線"
            Case 4
                myDesc = ""
            Case 6
                myDesc = ""
            Case 7
                myDesc = ""
            Case 9
                myDesc = ""
            Case 10
                myDesc = ""
            Case 11
                myDesc = ""
            Case 20
                myDesc = ""
            Case 23
                myDesc = ""
            Case 25
                myDesc = ""
            Case 26
                myDesc = ""
            Case 27
                myDesc = ""
            Case 39
                myDesc = ""
            Case 43
                myDesc = ""
            Case 55
                myDesc = ""
        End Select
        Return IIf(Len(myDesc) > 0, myDesc, Str(UnderLine) & "線")
    End Function
    ''' <summary>
    ''' Names WdColorIndex numbers from -1 to 16: 6 gives 紅色, and 0 gives "". Any number outside
    ''' that range gives 其它色.
    ''' </summary>
    Public Function NameColorIndex(ByVal colorindex As Integer) As String
        '"色彩代碼" & Str(.Font.ColorIndex))

        Dim myDesc As String = ""

        Select Case colorindex

            '顏色代碼
            Case -1
                myDesc = "自訂"
            Case 0
                myDesc = ""
            Case 1
                myDesc = "黑色"
            Case 2
                myDesc = "藍色"
            Case 3
                myDesc = "綠松石"
            Case 4
                myDesc = "淺綠色"
            Case 5
                myDesc = "淡紫色"
            Case 6
                myDesc = "紅色"
            Case 7
                myDesc = "黃色"
            Case 8
                myDesc = "白色"
            Case 9
                myDesc = "深藍色"
            Case 10
                myDesc = "藍綠色"
            Case 11 '深藍綠
                myDesc = "綠色"
            Case 12
                myDesc = "紫色"
            Case 13
                myDesc = "深紅色"
            Case 14
                myDesc = "深黃色"
            Case 15
                myDesc = "50灰色"
            Case 16
                myDesc = "25灰色"
            Case Else
                myDesc = "其它色"
        End Select

        Return myDesc

    End Function

    ''' <summary>
    ''' Names a WdColor integer, with red in the low byte, green in the next and blue in the third:
    ''' 255 is red, 65280 is bright green. Only grays 80, 50, 40 and 25 are listed, so other gray
    ''' shades fall to 其它色. Two codes share 亮綠色 and two share 藍色, so a label does not always
    ''' identify a single colour.
    ''' </summary>
    Public Function NameColor(ByVal colorIndex As Long) As String
        Dim colorName As String = colorIndex.ToString

        'https://msdn.microsoft.com/zh-tw/library/ms146703(v=office.16).aspx
        Select Case colorIndex
            Case -16777216 'wdColorAutomatic
                colorName = "自動"
            Case 0 'wdColorBlack
                colorName = "黑色"
            Case 128 'wdColorDarkRed
                colorName = "深紅色"
            Case 255 'wdColorRed
                colorName = "紅色"
            Case 16711935 'wdColorPink
                colorName = "粉紅色"
            Case 13408767 'wdColorRose
                colorName = "玫瑰紅"
            Case 13209 'wdColorBrown
                colorName = "褐色"
            Case 26367 'wdColorOrange
                colorName = "橙色"
            Case 39423 'wdColorLightOrange
                colorName = "淺橙色"
            Case 52479 'wdColorGold
                colorName = "金色"
            Case 10079487 'wdColorTan
                colorName = "深黃褐"
            Case 13107 'wdColorOliveGreen
                colorName = "橄欖綠"
            Case 32896 'wdColorDarkYellow
                colorName = "深黃"
            Case 52377 'wdColorLime
                colorName = "亮綠色"
            Case 65535 'wdColorYellow
                colorName = "黃色"
            Case 10092543 'wdColorLightYellow
                colorName = "淺黃色"
            Case 13056 'wdColorDarkGreen
                colorName = "深綠"
            Case 32768 'wdColorGreen
                colorName = "綠色"
            Case 6723891 'wdColorSeaGreen
                colorName = "海藻綠"
            Case 65280 'wdColorBrightGreen
                colorName = "亮綠色"
            Case 13434828 'wdColorLightGreen
                colorName = "淺綠色"
            Case 6697728 'wdColorDarkTeal
                colorName = "深藍綠"
            Case 8421376 'wdColorTeal
                colorName = "藍綠色"
            Case 13421619 'wdColorAqua
                colorName = "青色"
            Case 16776960 'wdColorTurquoise
                colorName = "藍色"
            Case 16777164 'wdColorLightTurquoise
                colorName = "淺粉藍"
            Case 8388608 'wdColorDarkBlue
                colorName = "深藍"
            Case 16711680 'wdColorBlue
                colorName = "藍色"
            Case 16737843 'wdColorLightBlue
                colorName = "淺藍色"
            Case 16763904 'wdColorSkyBlue
                colorName = "天藍"
            Case 16764057 'wdColorPaleBlue
                colorName = "淺藍"
            Case 10040115 'wdColorIndigo
                colorName = "靛藍色"
            Case 10053222 'wdColorBlueGray
                colorName = "藍灰色"
            Case 8388736 'wdColorViolet
                colorName = "紫蘿蘭"
            Case 6697881 'wdColorPlum
                colorName = "梅紅色"
            Case 16751052 'wdColorLavender
                colorName = "淡紫色"
            Case 3355443 'wdColorGray80
                colorName = "灰-80%"
            Case 8421504 'wdColorGray50
                colorName = "灰-50%"
            Case 10066329 'wdColorGray40
                colorName = "灰-40%"
            Case 12632256 'wdColorGray25
                colorName = "灰-25%"
            Case 16777215 'wdColorWhite
                colorName = "白色"

            Case Else
                colorName = "其它色"
        End Select


        Return colorName
    End Function
    ''' <summary>
    ''' Names tab alignment codes 0 to 6. Case order has no effect because each value appears once.
    ''' Any other code gives "".
    ''' </summary>
    Public Function NameAlignTab(ByVal TabIndex As Integer) As String
        Dim myAlign As String = ""
        '==================================================
        'wdAlignTabLeft			
        'wdAlignTabCenter 置中
        'wdAlignTabRight 靠右
        'wdAlignTabDecimal  小數點 
        'wdAlignTabBar 分隔線
        'wdAlignTabList 項目
        'wdAlignTabClear 其他
        Select Case TabIndex
            Case 0
                myAlign = "靠左"
            Case 2
                myAlign = "靠右"
            Case 1
                myAlign = "置中"
            Case 3
                myAlign = "小數點"
            Case 4
                myAlign = "分隔線"
            Case 5
                myAlign = "其他"
            Case 6
                myAlign = "分隔"
        End Select
        Return myAlign
    End Function

    ''' <summary>
    ''' Codes 0, 1, 7 and 8 get fixed labels. Codes 2 to 24 otherwise set "" and fall back to
    ''' Str(code) &amp; "號線", so 5 gives " 5號線" with the leading space from Str. Codes outside 0 to
    ''' 24 keep the initial Str(code) with no suffix, so 30 gives " 30".
    ''' </summary>
    Public Function NameLineStyle(ByVal styleIndex As Integer) As String
        '20130602

        Dim myDesc As String = Str(styleIndex)
        Select Case styleIndex
            Case 0
                myDesc = "無"
            Case 1
                myDesc = "單線"
            Case 2
                myDesc = ""
            Case 3
                myDesc = ""
            Case 4
                myDesc = ""
            Case 5
                myDesc = ""
            Case 6
                myDesc = ""
            Case 7
                myDesc = "雙線"
            Case 8
                myDesc = "三線"
            Case 9
                myDesc = ""
            Case 10
                myDesc = ""
            Case 11
                myDesc = ""
            Case 12
                myDesc = ""
            Case 13
                myDesc = ""
            Case 14
                myDesc = ""
            Case 15
                myDesc = ""
            Case 16
                myDesc = ""
            Case 17
                myDesc = ""
            Case 18
                myDesc = ""
            Case 19
                myDesc = ""
            Case 20
                myDesc = ""
            Case 21
                myDesc = ""
            Case 22
                myDesc = ""
            Case 23
                myDesc = ""
            Case 24
                myDesc = ""
        End Select
        Return IIf(Len(myDesc) > 0, myDesc, Str(styleIndex) & "號線")

    End Function
    ''' <summary>
    ''' Names codes 0 to 4 in the order of the Select; any other code gives "".
    ''' </summary>
    Public Function NameContentOrientation(ByVal OrientationIndex As Integer) As String
        '20130602
        Dim myDesc As String = ""
        'wdTextOrientationDownward       '文章橫向上轉
        'wdTextOrientationHorizontal	    '文章橫向
        'wdTextOrientationHorizontalRotatedFarEast	'文章橫向下轉
        'wdTextOrientationUpward'文章直向
        'wdTextOrientationVerticalFarEast '文章直向垂直轉含Mac
        'No.	名稱
        '1	文章橫向
        '2	文章直向
        '=========================
        'wdOrientLandscape	橫式
        'wdOrientPortrait	直式	
        Select Case OrientationIndex
            Case 0
                myDesc = "文章橫向"
            Case 1
                myDesc = "文章直向"
            Case 2
                myDesc = "文章橫向上轉"
            Case 3
                myDesc = "文章橫向下轉"
            Case 4
                myDesc = "文章直向垂直轉"
        End Select
        Return myDesc
    End Function


    ''' <summary>
    ''' The cases are WdLineSpacing members, so each label follows that enum's values. An unlisted
    ''' code gives "".
    ''' </summary>
    Public Function NameLineSpacingRule(ByVal spacingRule As Integer) As String
        '行距
        Dim myDesc As String = ""
        'wdLineSpace1pt5 	1.5倍行高
        'wdLineSpace2Pt 	2倍行高
        'wdLineSpaceAtLeast	最小行高
        'wdLineSpaceExactly	固定行高
        'wdLineSpaceSingle	單行間距
        'wdLineSpacingMultiple

        Select Case spacingRule
            Case WdLineSpacing.wdLineSpaceSingle
                myDesc = "單行間距"
            Case WdLineSpacing.wdLineSpace1pt5
                myDesc = "1.5倍行高"
            Case WdLineSpacing.wdLineSpaceDouble
                myDesc = "2倍行高"
            Case WdLineSpacing.wdLineSpaceAtLeast
                myDesc = "最小行高"
            Case WdLineSpacing.wdLineSpaceExactly
                myDesc = "固定行高"
            Case WdLineSpacing.wdLineSpaceMultiple
                myDesc = "多行"
        End Select
        Return myDesc
    End Function

    ''' <summary>
    ''' Only portrait and landscape are named; any other code keeps 不明.
    ''' </summary>
    Public Function nameOrientation(ByVal OrientationIndex As Integer) As String
        'wdOrientLandscape, wdOrientPortrait

        Dim myDesc As String = "不明"
        '=========================
        'wdOrientLandscape	橫式
        'wdOrientPortrait	直式	
        Select Case OrientationIndex
            Case WdOrientation.wdOrientPortrait
                myDesc = "直式"
            Case WdOrientation.wdOrientLandscape
                myDesc = "橫式"
        End Select
        Return myDesc

    End Function

    ''' <summary>
    ''' Only codes 0 and 1 are named. Every other code, including the rotated and vertical
    ''' orientations in the comment above, gives 不明.
    ''' </summary>
    Public Function nameTextOrientation(ByVal OrientationIndex As Integer) As String
        Dim myDesc As String = "不明"
        '=========================
        'wdTextOrientationDownward  '文章橫向上轉
        'wdTextOrientationHorizontal '文章橫向
        'wdTextOrientationHorizontalRotatedFarEast '文章橫向下轉
        'wdTextOrientationUpward  '文章直向
        'wdTextOrientationVerticalFarEast ' 文章直向垂直轉
        '=========================
        Select Case OrientationIndex

            Case 1 '直向
                myDesc = "直向"
            Case 0 'wdTextOrientationHorizontal	橫向	0
                myDesc = "橫向"

        End Select
        Return myDesc
    End Function

    ''' <summary>
    ''' Code 0 gives 無, and 1 to 5 give the code number followed by 號線, so the label shows the raw
    ''' code rather than a leader name.
    ''' </summary>
    Public Function NameTabLeader(ByVal LeaderIndex As Integer) As String
        Dim myValue As String = ""
        'Case wdTabLeaderLines '2線
        'Case wdTabLeaderSpaces 無
        'Case wdTabLeaderHeavy 4
        'Case wdTabLeaderMiddleDot 3
        'Case wdTabLeaderDots 5
        Select Case LeaderIndex
            Case 2 '2線
                myValue = "2號線"
            Case 1 'wdTabLeaderDots
                myValue = "1號線"
            Case 4
                myValue = "4號線"
            Case 3
                myValue = "3號線"
            Case 5
                myValue = "5號線"
            ' Unlisted codes return "".
            Case 0 'wdTabLeaderSpaces
                myValue = "無"
        End Select
        Return myValue
    End Function
    ''' <summary>
    ''' Second colour table over the same WdColor integers as NameColor, covering every gray step
    ''' from 5 to 95 percent: 8421504 gives 灰50 here but 灰-50% in NameColor.
    ''' </summary>
    Public Function NameWdColor(ByVal mycolorIndex As Long) As String
        Dim myValue As String = ""
        '=====================
        'wdColorTurquoise 'wdColorSkyBlue' '20161119
        '=====================
        'wdColorAqua 13421619 淡天藍
        'wdColorAutomatic 自動 Byvalue_0.0_)
        'wdColorBlack  黑色
        'wdColorBlue 藍色
        'wdColorBlueGray 藍灰色
        'wdColorBrightGreen 明綠
        'wdColorBrown 深棕色
        'wdColorDarkBlue 深藍
        'wdColorDarkGreen 綠
        'wdColorDarkRed 
        'wdColorDarkTeal 深綠藍
        'wdColorDarkYellow 深黃色
        'wdColorGold 金色
        '================灰色
        'wdColorGray05 '.		- 15987699
        'wdColorGray10 '.		- 15132390
        'wdColorGray125 '.		- 14737632
        'wdColorGray15 '.		- 14277081
        'wdColorGray20 '.		- 13421772
        'wdColorGray25 '.		- 12632256
        'wdColorGray30 '.		- 11776947
        'wdColorGray35 '.		- 10921638
        'wdColorGray375 '.		- 10526880
        'wdColorGray40 '.		- 10066329
        'wdColorGray45 '.		- 9211020
        'wdColorGray50 '.		- 8421504
        'wdColorGray55 '.		- 7566195
        'wdColorGray60 '.		- 6710886
        'wdColorGray625 '.	- 6316128
        'wdColorGray65 '.		- 5855577
        'wdColorGray70 '.		- 5000268
        'wdColorGray75 '.		- 4210752
        'wdColorGray80 '.		- 3355443
        'wdColorGray85 '.		- 2500134
        'wdColorGray875 '.	- 2105376
        'wdColorGray90 '.		- 1644825
        'wdColorGray95 '.		- 789516
        '==============================
        'wdColorGreen 綠
        'wdColorIndigo 靛藍色
        'wdColorLavender 淡紫色
        'wdColorLightBlue 淺藍
        'wdColorLightGreen 淺綠
        'wdColorLightOrange 淺木
        'wdColorLightTurquoise 淺綠松石
        'wdColorLightYellow 淺黃
        'wdColorLime 石灰色
        'wdColorOliveGreen 橄欖綠
        'wdColorOrange 橘
        'wdColorPaleBlue 淡藍
        'wdColorPink 桃
        'wdColorPlum 紅紫
        'wdColorRed 紅
        'wdColorRose 玫瑰色
        'wdColorSeaGreen 海綠色
        'wdColorSkyBlue 天藍色 --> wdColorTurquoise 綠松石
        'wdColorTan 棕褐色
        'wdColorTeal 青綠色
        'wdColorViolet 紫羅藍
        'wdColorWhite 白色
        'wdColorYellow ' - 255黃 0藍225
        Select Case mycolorIndex
            ' Automatic returns "" here but 自動 in NameColor, and some codes get different labels
            ' in the two tables (16776960 is 綠松石 here and 藍色 there). An expected answer must come
            ' from the same function that names the value being checked.
            Case -16777216 'wdColorAutomatic
                myValue = ""
            Case 13421619 '淡天藍
                myValue = "淺綠色"
            Case 0 '黑色
                myValue = "黑色"
            Case 16711680 '藍
                myValue = "藍色"
            Case 10053222 '藍灰色
                myValue = "藍灰色"
            Case 65280 '明綠
                myValue = "明綠色"
            Case 13209 '深棕色
                myValue = "深棕色"
            Case 8388608 '深藍
                myValue = "深藍色"
            Case 13056 '綠
                myValue = "深綠色"
            Case 128 '深紅
                myValue = "深紅色"
            Case 6697728 '深緣藍
                myValue = "深綠藍"
            Case 32896 '深黃色
                myValue = "深黃色"
            Case 52479 '金色
                myValue = "金色"
            Case 15987699 'wdColorGray05 '.		- 15987699
                myValue = "灰05"
            Case 15132390 'wdColorGray10 '.		- 15132390
                myValue = "灰10"
            Case 14737632 'wdColorGray125 '.		- 14737632
                myValue = "灰12.5"
            Case 14277081 'wdColorGray15 '.		- 14277081
                myValue = "灰15"
            Case 13421772 'wdColorGray20 '.		- 13421772
                myValue = "灰20"
            Case 12632256 'wdColorGray25 '.		- 12632256
                myValue = "灰25"
            Case 11776947 'wdColorGray30 '.		- 11776947
                myValue = "灰30"
            Case 10921638 'wdColorGray35 '.		- 10921638
                myValue = "灰35"
            Case 10526880 'wdColorGray375 '.		- 10526880
                myValue = "灰37.5"
            Case 10066329 'wdColorGray40 '.		- 10066329
                myValue = "灰40"
            Case 9211020 'wdColorGray45 '.		- 9211020
                myValue = "灰45"
            Case 8421504 'wdColorGray50 '.		- 8421504
                myValue = "灰50"
            Case 7566195 'wdColorGray55 '.		- 7566195
                myValue = "灰55"
            Case 6710886 'wdColorGray60 '.		- 6710886
                myValue = "灰60"
            Case 6316128 'wdColorGray625 '.	- 6316128
                myValue = "灰62.5"
            Case 5855577 'wdColorGray65 '.	- 5855577
                myValue = "灰65"
            Case 5000268 'wdColorGray70 '.		- 5000268
                myValue = "灰70"
            Case 4210752 'wdColorGray75 '.		- 4210752
                myValue = "灰75"
            Case 3355443 'wdColorGray80 '.		- 3355443
                myValue = "灰80"
            Case 2500134 'wdColorGray85 '.		- 2500134
                myValue = "灰85"
            Case 2105376 'wdColorGray875 '.	- 2105376
                myValue = "灰87.5"
            Case 1644825 'wdColorGray90 '.		- 1644825
                myValue = "灰90"
            Case 789516 'wdColorGray95 '.	- 789516
                myValue = "灰95"
            Case 32768 '綠
                myValue = "綠色"
            Case 10040115 '藍靛色,
                myValue = "靛藍色"
            Case 16751052 '淡紫色
                myValue = "淡紫色"
            Case 16737843 '淺藍
                myValue = "淺藍色"
            Case 13434828 '淺綠色
                myValue = "淺綠色"
            Case 39423 '橘色 
                myValue = "淺橘色"
            Case 16777164 '淺綠松石
                myValue = "淺綠松石"
            Case 10092543 '淡黃色
                myValue = "淺黃色"
            Case 52377 '石灰色
                myValue = "石灰色"
            Case 13107 '橄欖色
                myValue = "橄欖綠"
            Case 26367 '橘
                myValue = "橘色"
            Case 16764057 '淡藍色
                myValue = "淡藍色"
            Case 16711935 '桃紅
                myValue = "桃紅色"
            Case 6697881 '紫紅
                myValue = "紫紅色"
            Case 255 '紅
                myValue = "紅色"
            Case 13408767 '玫瑰色
                myValue = "玫瑰色"
            Case 6723891 '海綠色
                myValue = "海綠色"
            Case 16763904 '天籃色
                myValue = "天籃色"
            Case 10079487 '棕褐色
                myValue = "棕褐色"
            Case 8421376 '青綠色
                myValue = "藍綠色"
            Case 16776960 '綠松色
                myValue = "綠松石"

            Case 8388736 '紫色
                myValue = "紫色"
            Case 16777215  'wdColorWhite
                myValue = "白色"
            Case 65535 'wdColorYellow
                myValue = "黃色"
            Case Else
                myValue = "其它色"
        End Select
        Return myValue
    End Function

    Public Function SelectionDePage1(ByVal NoPage As Integer) As String
        Dim NbPages As Long = 0 'Stockage du nombre de pages de mon document
        Dim page As Integer
        page = NoPage
        ' The total page count sets the upper bound. A page number of 0 or less is not rejected
        ' here.
        NbPages = Me.GetDocumentTotalPage()
        ' A page past the last one gives "". Otherwise a message box shows the text of the
        ' section that holds the start of the page, and Nothing is returned.
        If page > NbPages Then
            Return ""
        End If


        Dim secPageOne As Section
        Dim pageRange As Range
        ' GoTo returns a collapsed range at the start of the page. Sections(1) is the section
        ' containing that point, so a page inside a long section shows the whole section's text.
        pageRange = oDocument.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToAbsolute, page)

        secPageOne = pageRange.Sections(1)
        MsgBox(secPageOne.Range.Text)
        Return Nothing
    End Function
    ''' <summary>
    ''' Shows the text of page NoPage in a message box. The page count comes from ComputeStatistics,
    ''' and a page past it shows a warning with the count and stops. The shown range runs from the
    ''' start of the page to the start of the next one.
    ''' </summary>
    Public Sub SelectionDePage(ByVal NoPage As Integer)
        Dim NbPages As Integer = 0 'Stockage du nombre de pages de mon document
        'Récupère le nombre de pages
        NbPages = oDocument.Content.ComputeStatistics(WdStatistic.wdStatisticPages)

        If NoPage > NbPages Then
            MsgBox("Page " & NoPage & " demandée." & Chr(13) & "Votre document ne comporte que " & NbPages & "pages.", MsgBoxStyle.OkOnly, "PAGE DEMANDÉE INEXISTANTE")
            Exit Sub
        End If


        ' The range starts as the whole content, so its End is already the document end. That is
        ' why the last page needs no second GoTo.
        Dim myRange As Word.Range = oDocument.Content
        myRange.Start = myRange.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToAbsolute, NoPage).Start

        If NoPage < NbPages Then
            ' The next page's start is the first position not on NoPage: page 2 of 5 ends where
            ' page 3 begins.
            myRange.End = myRange.GoTo(WdGoToItem.wdGoToPage, WdGoToDirection.wdGoToAbsolute, NoPage + 1).Start
        End If

        MsgBox(myRange.Text)

        myRange = Nothing

    End Sub

    ''' <summary>
    ''' Makes a range over character charIndex of paragraph p (both 1-based), shows it in a message
    ''' box and returns it. On error the handler returns getChar, the function's own return
    ''' variable, which has not been set, so the caller gets Nothing rather than "".
    ''' </summary>
    Public Function getChar(ByVal p As Integer, ByVal charIndex As Long) As String
        On Error GoTo ErrorHandler
        ' Start and End come from the same Characters item, so the range covers exactly one
        ' character. A paragraph's closing mark counts as its last character.
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Characters(charIndex).Start, oDocument.Paragraphs.Item(p).Range.Characters(charIndex).End)
        MsgBox(oRange.Text)

        Return oRange.Text


ErrorHandler:
        Return getChar

    End Function
    ''' <summary>
    ''' Searches for the character with code TextchrW, starting just before character cIndex of
    ''' paragraph p, with message boxes along the way. It returns True when Word finds the
    ''' character, and False on a miss or on any error.
    ''' </summary>
    Public Function TestGetContentFindTextChrW(ByVal TextchrW As Long, ByVal p As Integer, ByVal cIndex As Integer) As Boolean
        '所選項目內容	Item(字號).content 都得同.*
        'Chr(21) *
        'Chr(22) *
        'Chr(23) *
        'Chr(24) *
        'Chr(25) *
        'Chr(26) *
        'Chr(27) *
        'Chr(28) *
        'Chr(29) *
        'Chr(30) *
        'Chr(31) *
        'Chr(14) *
        'Chr(13) *
        'Chr(12) *
        'Chr(11) *
        'Chr(10) *
        'Chr(9) *
        'Chr(7) *
        'Chr(5) *
        'Chr(4) *
        'Chr(3) *
        'Chr(2) *
        'Chr(1) *

        On Error GoTo ErrorHandler

        ' ChrW accepts codes from -32768 to 65535. A code outside that range throws, goes to the
        ' handler and gives False.
        Dim textValue As String = ChrW(TextchrW)
        Dim flagFound As Boolean = False
        oRange = oDocument.Paragraphs(p).Range.Characters(cIndex)
        ' Collapse with no argument shrinks the range to its start, so the search begins just
        ' before character cIndex and that character can itself be the hit.
        oRange.Collapse()
        MsgBox(oRange.Text)
        ' Clears any formatting criteria left on this Find object by an earlier search, so only
        ' the text below is matched.
        oRange.Find.ClearFormatting()

        With oRange.Find
            .Text = ChrW(TextchrW)
            .Forward = True
            ' wdFindContinue lets the search run past the end of the paragraph and restart from
            ' the top of the document. A hit may lie outside paragraph p.
            .Wrap = WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        ' When the search succeeds, Execute moves oRange onto the found character, and Found
        ' reports the outcome.
        oRange.Find.Execute()

        If oRange.Find.Found Then
            MsgBox(AscW(oRange.Find.Text) & oRange.Find.Text)
            ' Find.Text holds the search string that was set, not the matched text, so this test
            ' compares textValue with that same string. The result therefore follows Found.
            If textValue = oRange.Find.Text Then
                flagFound = True
            End If

        Else
            MsgBox("找不到" & TextchrW)
        End If


        Return flagFound
ErrorHandler:
        Return False


    End Function


End Class
