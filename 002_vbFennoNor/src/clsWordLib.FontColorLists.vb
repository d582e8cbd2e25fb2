' Reads character formatting and list numbering from Word paragraphs and returns each as text,
' usually through the class's Name* helpers. Every reader rebuilds the shared oRange field from
' oDocument's 1-based paragraph indices, and most also call Select, so each call replaces the
' previous range and moves Word's selection. Range overloads treat pEnd = 0 as "through the last
' paragraph". List overloads that take p2 call their single-paragraph versions for each paragraph
' and return a value only when all of them agree. Any runtime error, such as an index past
' Paragraphs.Count, ends at ErrTrap with an empty string.
Imports Microsoft.Office.Interop

Partial Public Class clsWordLib

    ''' <summary>
    ''' 字的色碼代號
    ''' </summary>
    Public Function getParagraphsFontcolorIndex(ByVal p As Integer) As String
        ' An invalid p makes Paragraphs(p) throw, so the caller gets "" instead of an exception;
        ' the Return before ErrTrap keeps a successful call from falling into it.
        On Error GoTo ErrTrap
        ' The range runs from the paragraph's start to its end, so it includes the paragraph mark
        ' and matches the paragraph's own Range.
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        ' Word reports one ColorIndex only when the whole range shares it and otherwise reports an
        ' undefined value, which is passed to NameColorIndex unchanged.
        Return NameColorIndex(oRange.Font.ColorIndex)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 字的色碼代號(範圍)
    ''' </summary>
    Public Function getParagraphsFontcolorIndex(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        ' A zero end index means "to the last paragraph": with 5 paragraphs, (2, 0) covers
        ' paragraphs 2 through 5.
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        ' When pEnd is less than p, the start comes after the end, so the result rests on how
        ' Word's Range handles those positions; any error returns "".
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        Return NameColorIndex(oRange.Font.ColorIndex)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 預設文字色彩
    ''' </summary>
    Public Function getParagraphsFontcolor(ByVal p As Integer) As String
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        ' Reads Font.Color, the RGB-style value, rather than the palette index that
        ' getParagraphsFontcolorIndex reads, and passes it to NameColor.
        Return NameColor(oRange.Font.Color)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 預設文字色彩(範圍)
    ''' </summary>
    Public Function getParagraphsFontcolor(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        Return NameColor(oRange.Font.Color)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 這個段落的底線樣式
    ''' </summary>
    Public Function getParagraphsFontUnderline(ByVal p As Integer) As String
        Dim r As String = ""
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        ' Select moves the user's visible selection in Word as well as reading the range, so
        ' calling these readers in a loop leaves the selection on the last paragraph read.
        oRange.Select()
        Return NameUnderLine(oRange.Font.Underline)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 這個段落的底線樣式(範圍)
    ''' </summary>
    Public Function getParagraphsFontUnderline(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        Return NameUnderLine(oRange.Font.Underline)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 底線色彩
    ''' </summary>
    Public Function getParagraphsFontUnderlineColor(ByVal p As Integer) As String
        Dim r As String = ""
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Underline colour is a WdColor value, so it goes through NameWdColor and not the
        ' NameColor helper used for font colour.
        Return NameWdColor(oRange.Font.UnderlineColor)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 清單值
    ''' </summary>
    Public Function getParagraphsListFormatListString(ByVal p As Integer) As String
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' ListString is the numbering text Word displays for the paragraph; a paragraph outside
        ' any list yields an empty string, which cannot be told apart from the error result.
        Return oRange.ListFormat.ListString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 起始值
    ''' </summary>
    Public Function getParagraphsListFormatListValue(ByVal p As Integer) As String
        Dim r As String = ""
        Dim tmp As Integer
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' ListValue is stored in an Integer first so that its decimal text is returned, such as
        ' "3" for the third item.
        tmp = oRange.ListFormat.ListValue
        Return tmp.ToString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 清單階層
    ''' </summary>
    Public Function getParagraphsListFormatListLevelNumber(ByVal p As Integer, ByVal p2 As Integer) As String
        Dim r As String
        Dim tmp As String
        Dim x As Integer
        On Error GoTo ErrTrap
        ' Paragraph p is read on its own as the reference, so the comparison starts with the next
        ' paragraph.
        x = p + 1
        If p2 = 0 Then p2 = oDocument.Paragraphs.Count
        r = getParagraphsListFormatListLevelNumber(p)
        ' When p2 is less than p + 1 the loop does not run and p's value is returned alone.
        For x = x To p2
            tmp = getParagraphsListFormatListLevelNumber(x)
            ' Returns "" at the first paragraph that differs: levels 1, 1, 2 over paragraphs 4 to
            ' 6 stop at paragraph 6. A paragraph whose read fails also gives "" and so breaks the
            ' match.
            If r <> tmp Then Return ""
        Next
        Return r
ErrTrap:
        Return ""
    End Function
    Public Function getParagraphsListFormatListLevelNumber(ByVal p As Integer) As String
        Dim r As String = ""
        Dim tmp As Integer
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' ListLevelNumber is the paragraph's depth in the list, returned as text so that the range
        ' overload can compare strings.
        tmp = oRange.ListFormat.ListLevelNumber
        Return tmp.ToString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 清單類型
    ''' </summary>
    Public Function getParagraphsListFormatListType(ByVal p As Integer, ByVal p2 As Integer) As String
        Dim r As String
        Dim tmp As String
        Dim x As Integer
        On Error GoTo ErrTrap
        x = p + 1
        If p2 = 0 Then p2 = oDocument.Paragraphs.Count
        r = getParagraphsListFormatListType(p)
        For x = x To p2
            tmp = getParagraphsListFormatListType(x)
            If r <> tmp Then Return ""
        Next
        Return r
ErrTrap:
        Return ""
    End Function
    Public Function getParagraphsListFormatListType(ByVal p As Integer) As String
        Dim r As String = ""
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Maps each WdListType to a short label; a value not listed here keeps r as "".
        Select Case oRange.ListFormat.ListType
            Case Word.WdListType.wdListBullet
                r = "點"
            Case Word.WdListType.wdListListNumOnly
                r = "數字"
            Case Word.WdListType.wdListMixedNumbering
                r = "混合"
            Case Word.WdListType.wdListNoNumbering
                ' Unnumbered paragraphs get "", so across a range "no list" and "mixed list types"
                ' both come back as the same empty result.
                r = ""
            Case Word.WdListType.wdListOutlineNumbering
                r = "大綱"
            Case Word.WdListType.wdListPictureBullet
                r = "圖"
            Case Word.WdListType.wdListSimpleNumbering
                r = "簡易"
        End Select
        Return r
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 清單項目符號
    ''' </summary>
    Public Function getParagraphsListFormatListPictureBulletType(ByVal p As Integer, ByVal p2 As Integer) As String
        Dim r As String
        Dim tmp As String
        Dim x As Integer
        On Error GoTo ErrTrap
        x = p + 1
        If p2 = 0 Then p2 = oDocument.Paragraphs.Count
        ' Compares picture-bullet type text in the same way as the level and list-type range
        ' overloads above.
        r = getParagraphsListFormatListPictureBulletType(p)
        For x = x To p2
            tmp = getParagraphsListFormatListPictureBulletType(x)
            If r <> tmp Then Return ""
        Next
        Return r
ErrTrap:
        Return ""
    End Function
    Public Function getParagraphsListFormatListPictureBulletType(ByVal p As Integer) As String
        Dim r As String = ""
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' ToString gives the enum member's name, whereas getParagraphsListGalleries appends the
        ' same property as a number.
        Return oRange.ListFormat.ListPictureBullet.Type.ToString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 項目符號與編號
    ''' </summary>
    Public Function getParagraphsListGalleries(ByVal p As Integer) As String
        Dim r As String = ""
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()

        ' Builds a multi-line report separated by vbCr. Enum values such as ListType are
        ' concatenated as their numbers and SingleList as True or False.
        r = "LeverNumber:" & oRange.ListFormat.ListLevelNumber
        r &= vbCr & "LeverType:" & oRange.ListFormat.ListType
        r &= vbCr & "LeverValue:" & oRange.ListFormat.ListValue
        r &= vbCr & "LeverString:" & oRange.ListFormat.ListString
        r &= vbCr & "LeverSingleList:" & oRange.ListFormat.SingleList
        r &= vbCr & "ListPictureBullet Type:" & oRange.ListFormat.ListPictureBullet.Type
        Return r
' Unlike the other readers, this returns r so far, so if a later property throws, the lines
' already appended are still returned.
ErrTrap:
        Return r
    End Function
    ''' <summary>
    ''' 取得這段落底線顏色
    ''' </summary>
    Function getParagraphsFontUnderlineColor(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' Same reading as the single-paragraph getParagraphsFontUnderlineColor, but over
        ' paragraphs p through pEnd.
        Return NameWdColor(oRange.Font.UnderlineColor)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 取得這段落斜體式樣
    ''' </summary>
    Function getParagraphsFontItalic(ByVal p As Integer) As String
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Italic is passed to nameFontItalic unchanged, so a range that mixes italic and upright
        ' text arrives as whatever value Word reports for mixed formatting.
        Return Me.nameFontItalic(oRange.Font.Italic)
ErrTrap:
        Return ""
    End Function
    Function getParagraphsFontItalic(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        Return Me.nameFontItalic(oRange.Font.Italic)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 底色
    ''' </summary>
    Public Function getParagraphsHighlightColorIndex(ByVal p As Integer) As Integer
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Returns Word's raw highlight index as an Integer and not as a name.
        Return oRange.HighlightColorIndex
ErrTrap:
        ' An error returns 0, the same value Word uses for no highlight, so callers cannot tell a
        ' failed read from an unhighlighted paragraph.
        Return 0
    End Function
    ''' <summary>
    ''' 底紋百分比
    ''' </summary>
    Public Function getParagraphsFontShadingTexture(ByVal p As Integer) As String
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Word's texture values count tenths of a percent. Dividing by 1000 makes a fraction, and
        ' the "%" format multiplies by 100, so 100 becomes 0.1 and then "10%".
        Return Format(oRange.Font.Shading.Texture / 1000, "#0%").ToString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 底紋百分比(範圍)
    ''' </summary>
    Public Function getParagraphsFontShadingTexture(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' Uses the same texture-to-percent conversion as the single-paragraph overload, over the
        ' whole p to pEnd range.
        Return Format(oRange.Font.Shading.Texture / 1000, "#0%").ToString
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 邊框樣式
    ''' </summary>
    Public Function getParagraphsFontBordersLineStyle(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' Returns the line style's number as text through implicit conversion. Unlike
        ' z_getParagraphsCharBordersLineStyle, it does not pass the value through NameLineStyle.
        Return oRange.Font.Borders(1).LineStyle
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 邊框寬度
    ''' </summary>
    Public Function getParagraphsFontBordersLineWidth(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        Dim r As Double
        ' Word's line widths count eighths of a point, so a value of 4 becomes 0.5 and then
        ' "0.5pt".
        r = oRange.Font.Borders(1).LineWidth / 8
        Return r.ToString & "pt"
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 邊框顏色
    ''' </summary>
    Public Function getParagraphsFontBordersLineColor(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' Border colour goes through NameColor, the same helper used for font colour.
        Return NameColor(oRange.Font.Borders(1).Color)
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 邊框陰影
    ''' </summary>
    Public Function getParagraphsFontBordersShadow(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrTrap
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' IIf converts the Shadow flag to "陰影" when set and "" otherwise.
        Return IIf(oRange.Font.Borders.Shadow, "陰影", "")
ErrTrap:
        Return ""
    End Function
    ''' <summary>
    ''' 取得邊框線條的樣式
    ''' </summary>
    Public Function z_getParagraphsCharBordersLineStyle(ByVal p As Integer, ByVal BordersIndex As Integer) As String
        Dim i1 As Word.WdBorderType
        On Error GoTo ErrTrap
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Turns the caller's 1 to 6 index into a WdBorderType. Any other value leaves i1 at zero,
        ' its default, and the Borders call that follows then decides the outcome, with errors
        ' returning "".
        Select Case BordersIndex
            Case 1
                i1 = Word.WdBorderType.wdBorderLeft
            Case 2
                i1 = Word.WdBorderType.wdBorderBottom
            Case 3
                i1 = Word.WdBorderType.wdBorderTop
            Case 4
                i1 = Word.WdBorderType.wdBorderRight
            Case 5
                i1 = Word.WdBorderType.wdBorderHorizontal
            Case 6
                i1 = Word.WdBorderType.wdBorderVertical
        End Select
        ' Reads the chosen border of the single paragraph p and names its style through
        ' NameLineStyle.
        Return NameLineStyle(oRange.Font.Borders(i1).LineStyle)
ErrTrap:
        Return ""
    End Function
End Class
