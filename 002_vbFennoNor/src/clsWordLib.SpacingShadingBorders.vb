' Reads paragraph, character and selection formatting from the Word document in oDocument and from
' the application selection, and turns each value into a number or a display string. Most readers
' come in pairs: one reads paragraph p, and an overload taking (p, pEnd) calls it for each
' paragraph through pEnd and returns the shared value only when every paragraph agrees. A pEnd of
' 0 means through the last paragraph. Several methods reassign the shared oRange field or move the
' Word selection, so a call changes what the user has selected and what later code finds in
' oRange.
Imports Microsoft.Office.Interop.Word
Partial Public Class clsWordLib

    '----------------------------------------------------------------------------------------------------------------------------------------
    Public Function GetSelectionFindTextColor(ByVal Findtext As String) As Integer
        ' Any COM failure, such as an empty document, jumps to the trap and returns 0; a search
        ' with no match also returns 0, the Integer default, because the result is never assigned.
        On Error GoTo Err_Trap
        ' Untyped, so every member call below is late-bound against the Selection object.
        Dim MyRange
        '--取得目前選取範圍並移至文件開頭 
        MyRange = oWordApplic.Selection
        ' Collapsing the selection to the start of the story makes the forward search begin at the
        ' top of the document rather than wherever the user left the cursor.
        MyRange.HomeKey(WdUnits.wdStory)
        '--設定搜尋物件及內容 
        MyRange.Find.ClearFormatting()
        MyRange.Find.Forward = True
        MyRange.Find.Text = Findtext
        '--如果有找到  
        If MyRange.Find.Execute = True Then
            ' A successful Execute on the Selection moves it onto the match, so ColorIndex is read
            ' from the matched text only.
            GetSelectionFindTextColor = MyRange.Font.ColorIndex
        End If
        Exit Function

Err_Trap:
        GetSelectionFindTextColor = 0
    End Function
    Public Function GetSelectionFindFontStyle(ByVal Findtext As String) As String
        ' The search is limited to paragraphs 1 through 10, so the document needs at least ten
        ' paragraphs; there is no error trap here, so a shorter document raises to the caller.
        Dim pEnd As Long = 10
        '--找第一段落至第10段落
        oRange = oDocument.Range(oDocument.Paragraphs(1).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        '--設定搜尋物件及內容 
        oRange.Find.ClearFormatting()
        oRange.Find.Forward = True
        oRange.Find.Text = Findtext
        ' On success Find redefines oRange to cover just the match, so Font.Name below is the
        ' matched text's font rather than that of the ten paragraphs.
        oRange.Find.Execute()
        If oRange.Find.Found Then
            GetSelectionFindFontStyle = oRange.Font.Name
        Else
            GetSelectionFindFontStyle = ""
        End If
    End Function

    ''' <summary>
    ''' Takes character cIndex of paragraph p and checks it against ChrW(TextchrW). On a match it
    ''' returns the character followed by the code. For example, with TextchrW 65 and an "A" in that
    ''' position it returns "A65"; because MatchCase is off, an "a" there also matches and returns
    ''' "a65". With no match it returns only the character, and on any error it returns "".
    ''' </summary>
    Public Function GetParagraphsCharAscW(ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
        On Error GoTo Err_Trap
        GetParagraphsCharAscW = ""
        '--取得選段落範圍 
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Characters(cIndex).Start, oDocument.Paragraphs(p).Range.Characters(cIndex).End)
        ' The text is captured before Execute, because a successful find moves oRange onto
        ' the match.
        GetParagraphsCharAscW = oRange.Text
        oRange.Find.ClearFormatting()
        With oRange.Find
            .Text = ChrW(TextchrW)
            .Forward = True
            ' With wdFindStop the search stays within the one-character range.
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        oRange.Find.Execute()
        '--如果有找到  
        If oRange.Find.Found And Len(oRange.Text) = 1 Then
            ' The code appended is AscW of the search text, not of the document character, so case
            ' differences do not show in the number.
            GetParagraphsCharAscW = GetParagraphsCharAscW + AscW(oRange.Find.Text).ToString
        End If

        Exit Function

Err_Trap:
        GetParagraphsCharAscW = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Uses the same one-character search as GetParagraphsCharAscW but reports the point size of
    ''' the matched character, e.g. 12 becomes "12pt". It returns "" when the character differs or
    ''' an error occurs.
    ''' </summary>
    Public Function GetParagraphsCharAscWFontSize(ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
        On Error GoTo Err_Trap
        GetParagraphsCharAscWFontSize = ""
        '--取得選段落範圍 
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Characters(cIndex).Start, oDocument.Paragraphs(p).Range.Characters(cIndex).End)
        oRange.Find.ClearFormatting()
        With oRange.Find
            .Text = ChrW(TextchrW)
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        oRange.Find.Execute()
        '--如果有找到  
        If oRange.Find.Found And Len(oRange.Text) = 1 Then
            GetParagraphsCharAscWFontSize = oRange.Font.Size.ToString & "pt"
        End If
        Exit Function
Err_Trap:
        GetParagraphsCharAscWFontSize = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Uses the same one-character search but returns "加粗" when the matched character is bold. It
    ''' returns "" when the character is not bold, does not match, or raises an error.
    ''' </summary>
    Public Function GetParagraphsCharAscWFontBold(ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
        On Error GoTo Err_Trap
        GetParagraphsCharAscWFontBold = ""
        '--取得選段落範圍 
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Characters(cIndex).Start, oDocument.Paragraphs(p).Range.Characters(cIndex).End)
        oRange.Find.ClearFormatting()
        With oRange.Find
            .Text = ChrW(TextchrW)
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        oRange.Find.Execute()
        '--如果有找到  
        If oRange.Find.Found And Len(oRange.Text) = 1 Then
            ' For a one-character range Bold is 0 or -1; IIf treats any nonzero value as bold.
            GetParagraphsCharAscWFontBold = IIf(oRange.Font.Bold, "加粗", "")
        End If

        Exit Function
Err_Trap:
        GetParagraphsCharAscWFontBold = ""
        Exit Function
    End Function

    ''取得目前選取範圍 的行距 
    Public Function GetSelectionLineSpacing(ByVal SpacingRule As Integer) As Single
        ' The rules above wdLineSpaceDouble (at least, exactly and multiple) carry a point value
        ' in LineSpacing. For single, 1.5 and double spacing the method returns 0 without touching
        ' the selection.
        If SpacingRule > WdLineSpacing.wdLineSpaceDouble Then
            ' WholeStory replaces the user's selection with the whole main story, so the value
            ' read covers all paragraphs.
            oWordApplic.Selection.WholeStory()
            GetSelectionLineSpacing = oWordApplic.Selection.ParagraphFormat.LineSpacing
        Else
            GetSelectionLineSpacing = 0
        End If
    End Function
    ''取得目前選取範圍 的行距
    '---------------------------------------------------------------------------------------------------------
    Public Function GetSelectionLineSpacingRule() As Integer
        ' Extends the selection to the whole story before reading, which leaves the user's
        ' selection changed.
        oWordApplic.Selection.WholeStory()
        GetSelectionLineSpacingRule = oWordApplic.Selection.ParagraphFormat.LineSpacingRule
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function GetSelectionAlignment() As String
        oWordApplic.Selection.WholeStory()
        ' The numeric alignment is converted by NameAlignment.
        GetSelectionAlignment = NameAlignment(oWordApplic.Selection.ParagraphFormat.Alignment)
        '0靠左對齊, 1置中, 2靠右對齊, 3左右對齊
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsSpaceBefore(ByVal p As Integer) As String
        On Error GoTo Err_Trap

        ' The value is in points; for example, a SpaceBefore of 6 yields "6pt".
        getParagraphsSpaceBefore = oDocument.Paragraphs(p).SpaceBefore & _
        "pt"

        Exit Function

Err_Trap:
        getParagraphsSpaceBefore = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Compares paragraphs p+1 through pEnd against the string read for p and returns that string
    ''' only if all are equal. For example, with paragraphs 2 to 4 spaced 6, 6 and 12 points, it
    ''' returns "" as soon as paragraph 4 differs. A paragraph whose read fails yields "", and that
    ''' is compared like any other value.
    ''' </summary>
    Public Function getParagraphsSpaceBefore(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Trap
        Dim i As Integer
        Dim str, str1 As String
        i = p + 1
        getParagraphsSpaceBefore = ""
        str = ""
        str1 = ""
        ' A pEnd of 0 extends the check to the last paragraph of the document.
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        str1 = getParagraphsSpaceBefore(p)
        While i <= pEnd
            str = getParagraphsSpaceBefore(i)
            If str <> str1 Then
                getParagraphsSpaceBefore = ""
                Exit Function
            End If
            i = i + 1
        End While
        getParagraphsSpaceBefore = str1

        Exit Function
Err_Trap:
        getParagraphsSpaceBefore = ""
        Exit Function
    End Function

    Public Function getParagraphsSpaceAfter(ByVal p As Integer) As String
        On Error GoTo Err_Trap

        ' Unlike the SpaceBefore reader, the number is returned as a string with no "pt" suffix,
        ' and the range overload compares these bare strings.
        getParagraphsSpaceAfter = oDocument.Paragraphs(p).SpaceAfter

        Exit Function
Err_Trap:
        getParagraphsSpaceAfter = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Same equality scan as the SpaceBefore range overload: the first paragraph's value is
    ''' returned only if every later paragraph through pEnd matches; otherwise the result is "".
    ''' </summary>
    Public Function getParagraphsSpaceAfter(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Trap
        Dim i As Integer
        Dim str, str1 As String
        i = p + 1
        getParagraphsSpaceAfter = ""
        str = ""
        str1 = ""
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        str1 = getParagraphsSpaceAfter(p)
        While i <= pEnd
            str = getParagraphsSpaceAfter(i)
            If str <> str1 Then
                getParagraphsSpaceAfter = ""
                Exit Function
            End If
            i = i + 1
        End While
        getParagraphsSpaceAfter = str1

        Exit Function
Err_Trap:
        getParagraphsSpaceAfter = ""
        Exit Function
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsLineSpacingRule(ByVal p As Integer) As Integer
        On Error GoTo Err_Trap

        ' Returns the raw WdLineSpacing value; a failed read returns 0, which equals
        ' wdLineSpaceSingle.
        getParagraphsLineSpacingRule = oDocument.Paragraphs(p).LineSpacingRule
        Exit Function
Err_Trap:
        getParagraphsLineSpacingRule = 0
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the point value only for rules above double spacing, where LineSpacing is
    ''' meaningful, and 0 otherwise or on error. The rule is supplied by the caller, not read from
    ''' the paragraph.
    ''' </summary>
    Public Function zzz_GetParagraphsLineSpacing(ByVal p As Integer, ByVal SpacingRule As Integer) As Single
        On Error GoTo Err_Trap
        If SpacingRule > WdLineSpacing.wdLineSpaceDouble Then
            zzz_GetParagraphsLineSpacing = oDocument.Paragraphs(p).LineSpacing
        Else
            zzz_GetParagraphsLineSpacing = 0
        End If

        Exit Function
Err_Trap:
        zzz_GetParagraphsLineSpacing = 0
        Exit Function
    End Function
    ''' <summary>
    ''' Reads the rule once across the whole span rather than per paragraph. It returns the rule's
    ''' name from NameLineSpacingRule, with a point value appended for point-based rules. For
    ''' example, exact spacing of 18 gives the name followed by "18pt". Selecting oRange moves the
    ''' user's selection onto the span.
    ''' </summary>
    Public Function getParagraphsLineSpacingRule(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Trap
        Dim LineSpacing As Single = 0
        Dim LineSpacingRule As Integer
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        oRange = oDocument.Range(start:=oDocument.Paragraphs(p).Range.Start, End:=oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        On Error GoTo Err_Trap
        LineSpacingRule = oRange.ParagraphFormat.LineSpacingRule

        ' LineSpacing is only read for point-based rules; for the others it stays 0 and is not
        ' shown.
        If LineSpacingRule > WdLineSpacing.wdLineSpaceDouble Then
            LineSpacing = oRange.ParagraphFormat.LineSpacing

        End If

        getParagraphsLineSpacingRule = NameLineSpacingRule(LineSpacingRule) & _
                    IIf(LineSpacingRule > WdLineSpacing.wdLineSpaceDouble, LineSpacing.ToString & "pt", "")
        Exit Function
Err_Trap:
        getParagraphsLineSpacingRule = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Behaves the same as zzz_GetParagraphsLineSpacing: the paragraph's LineSpacing is returned
    ''' for point-based rules, and 0 otherwise or on error.
    ''' </summary>
    Public Function zz_GetParagraphsLineSpacing(ByVal p As Integer, ByVal SpacingRule As Integer) As Single
        On Error GoTo Err_Trap

        If SpacingRule > WdLineSpacing.wdLineSpaceDouble Then
            zz_GetParagraphsLineSpacing = oDocument.Paragraphs(p).LineSpacing
        Else
            zz_GetParagraphsLineSpacing = 0
        End If

        Exit Function
Err_Trap:
        zz_GetParagraphsLineSpacing = 0
        Exit Function
    End Function

    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsShadingTexture(ByVal p As Integer) As String
        On Error GoTo Err_Trap

        ' Only positive values, the percentage textures, are formatted. Negative values, the
        ' patterned textures, are reported as their number, and zero reports "清除".
        If oDocument.Paragraphs(p).Shading.Texture > 0 Then
            ' Percentage textures are stored in tenths of a percent, so dividing by 1000 gives a
            ' fraction that the "00%" format scales by 100. For example, 250 becomes 0.25 and
            ' prints "25%", and 50 prints "05%".
            getParagraphsShadingTexture = Format(oDocument.Paragraphs(p).Shading.Texture / 1000, "00%").ToString
        ElseIf oDocument.Paragraphs(p).Shading.Texture < 0 Then
            getParagraphsShadingTexture = oDocument.Paragraphs(p).Shading.Texture.ToString
        Else
            getParagraphsShadingTexture = "清除"
        End If

        Exit Function

Err_Trap:
        getParagraphsShadingTexture = ""
        Exit Function
    End Function
    ''' <summary>
    ''' No error trap is set here, but each per-paragraph call traps its own errors and returns "",
    ''' so a failing paragraph simply counts as a mismatch unless every paragraph fails.
    ''' </summary>
    Public Function getParagraphsShadingTexture(ByVal p As Integer, ByVal pEnd As Integer) As String
        Dim str, str1 As String
        Dim i As Integer
        str = ""
        i = p + 1
        getParagraphsShadingTexture = ""
        str1 = ""
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        str1 = getParagraphsShadingTexture(p)
        While i <= pEnd
            str = getParagraphsShadingTexture(i)
            If str <> str1 Then
                getParagraphsShadingTexture = ""
                Exit Function
            End If
            i = i + 1
        End While
        getParagraphsShadingTexture = str1

    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsShadingBackgroundPatternColor(ByVal p As Integer) As String
        On Error GoTo Err_Trap
        ' The paragraph is selected before reading, so the user's selection ends on paragraph p
        ' and oRange is left pointing at it.
        oRange = oDocument.Range(start:=oDocument.Paragraphs(p).Range.Start, End:=oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' The shading color number is converted by NameColor; on any failure the result is "".
        getParagraphsShadingBackgroundPatternColor = NameColor(oRange.ParagraphFormat.Shading.BackgroundPatternColor)
        Exit Function
Err_Trap:
        getParagraphsShadingBackgroundPatternColor = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the first paragraph's background color name only when every paragraph through pEnd
    ''' reports the same name; otherwise it returns "". Each comparison reselects a paragraph, so
    ''' the selection finishes on the last paragraph examined.
    ''' </summary>
    Public Function getParagraphsShadingBackgroundPatternColor(ByVal p As Integer, ByVal pEnd As Integer) As String
        Dim str, str1 As String
        Dim i As Integer
        str = ""
        i = p + 1
        getParagraphsShadingBackgroundPatternColor = ""
        str1 = ""
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        str1 = getParagraphsShadingBackgroundPatternColor(p)
        While i <= pEnd
            str = getParagraphsShadingBackgroundPatternColor(i)
            If str <> str1 Then
                getParagraphsShadingBackgroundPatternColor = ""
                Exit Function
            End If
            i = i + 1
        End While
        getParagraphsShadingBackgroundPatternColor = str1
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsShadingForegroundPatternColor(ByVal p As Integer) As String
        On Error GoTo Err_Trap

        ' Same range-and-select pattern as the background reader; it leaves the selection and
        ' oRange on paragraph p.
        oRange = oDocument.Range(start:=oDocument.Paragraphs(p).Range.Start, End:=oDocument.Paragraphs(p).Range.End)
        oRange.Select()

        getParagraphsShadingForegroundPatternColor = NameColor(oRange.ParagraphFormat.Shading.ForegroundPatternColor)
        Exit Function
Err_Trap:
        getParagraphsShadingForegroundPatternColor = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Same equality scan as the background overload, applied to the foreground color names.
    ''' </summary>
    Public Function getParagraphsShadingForegroundPatternColor(ByVal p As Integer, ByVal pEnd As Integer) As String
        Dim str, str1 As String
        Dim i As Integer
        str = ""
        i = p + 1
        getParagraphsShadingForegroundPatternColor = ""
        str1 = ""
        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        str1 = getParagraphsShadingForegroundPatternColor(p)
        While i <= pEnd
            str = getParagraphsShadingForegroundPatternColor(i)
            If str <> str1 Then
                getParagraphsShadingForegroundPatternColor = ""
                Exit Function
            End If
            i = i + 1
        End While
        getParagraphsShadingForegroundPatternColor = str1


    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsBordersLineStyle(ByVal p As Integer, ByVal BordersIndex As Integer) As String
        Dim bor As Integer
        On Error GoTo Err_Trap
        ' Maps the caller's index to a Word border: 1 to 4 are left, bottom, top and right, and 5
        ' and 6 are the inner horizontal and vertical borders. This order is not the order of the
        ' WdBorderType values themselves.
        Select Case BordersIndex
            Case 1
                bor = WdBorderType.wdBorderLeft
            Case 2
                bor = WdBorderType.wdBorderBottom
            Case 3
                bor = WdBorderType.wdBorderTop
            Case 4
                bor = WdBorderType.wdBorderRight
            Case 5
                bor = WdBorderType.wdBorderHorizontal
            Case 6
                bor = WdBorderType.wdBorderVertical

        End Select

        ' The style number is converted by NameLineStyle.
        getParagraphsBordersLineStyle = NameLineStyle(oDocument.Paragraphs(p).Borders(bor).LineStyle)
        Exit Function
Err_Trap:
        getParagraphsBordersLineStyle = ""
        Exit Function
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsBordersLineWidth(ByVal p As Integer, ByVal BordersIndex As Integer) As String
        Dim bor As Integer
        Dim Str As Single
        On Error GoTo Err_Trap
        Select Case BordersIndex
            Case 1
                bor = WdBorderType.wdBorderLeft
            Case 2
                bor = WdBorderType.wdBorderBottom
            Case 3
                bor = WdBorderType.wdBorderTop
            Case 4
                bor = WdBorderType.wdBorderRight
            Case 5
                bor = WdBorderType.wdBorderHorizontal
            Case 6
                bor = WdBorderType.wdBorderVertical

        End Select

        ' Border widths are expressed in eighths of a point, so dividing by 8 gives points; for
        ' example, 12 becomes 1.5 and prints "1.50pt".
        Str = (oDocument.Paragraphs(p).Borders(bor).LineWidth / 8)
        ' Only magnitudes below 1000 points are formatted; any larger value yields "".
        getParagraphsBordersLineWidth = IIf(Math.Abs(Str) < 1000, Format(Str, "#0.00") & "pt", "")
        Exit Function
Err_Trap:
        getParagraphsBordersLineWidth = ""
        Exit Function
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsBordersColor(ByVal p As Integer, ByVal BordersIndex As Integer) As String
        Dim bor As Integer
        On Error GoTo Err_Trap
        ' Only indices 1 to 4 are mapped here, so the inner horizontal and vertical borders have
        ' no index in this method.
        Select Case BordersIndex
            Case 1
                bor = WdBorderType.wdBorderLeft
            Case 2
                bor = WdBorderType.wdBorderBottom
            Case 3
                bor = WdBorderType.wdBorderTop
            Case 4
                bor = WdBorderType.wdBorderRight

        End Select

        getParagraphsBordersColor = NameColor(oDocument.Paragraphs(p).Borders(bor).Color)
        Exit Function
Err_Trap:
        getParagraphsBordersColor = ""
        Exit Function
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsBordersShadow(ByVal p As Integer) As String
        On Error GoTo Err_Trap

        ' Shadow is read from the paragraph's whole border set, not from a single side.
        getParagraphsBordersShadow = IIf(oDocument.Paragraphs(p).Borders.Shadow, "外框陰影", "")
        Exit Function
Err_Trap:
        getParagraphsBordersShadow = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Unlike the other range overloads, a mismatch returns the marker "外框陰影不符" instead of "". A p2
    ''' of 0 or less scans to the last paragraph. With no mismatch it returns "外框陰影" or "", taken
    ''' from paragraph p.
    ''' </summary>
    Public Function getParagraphsBordersShadow(ByVal p As Integer, ByVal p2 As Integer) As String
        On Error GoTo Err_Trap
        Dim i As Integer
        Dim tStr, Str As String
        Dim j As Long
        i = p + 1
        j = oDocument.Paragraphs.Count
        j = IIf(p2 > 0, p2, j)
        tStr = ""
        Str = ""
        Str = getParagraphsBordersShadow(p)
        While i <= j
            tStr = getParagraphsBordersShadow(i)
            If tStr <> Str Then
                Str = "外框陰影不符"
                Exit While
            End If
            i = i + 1
        End While
        getParagraphsBordersShadow = Str
        Exit Function
Err_Trap:
        getParagraphsBordersShadow = ""
        Exit Function
    End Function
    '-------------------------------------------------------------------------------------------------------
    Public Function getParagraphsFontAnimation(ByVal p As Integer) As String
        ' Names the paragraph's text animation. wdAnimationNone and any value with no case leave
        ' the result "". The paragraph is selected first, which moves the user's selection.
        Dim TStr As String = ""
        Dim index As Long
        On Error GoTo Err_Trap
        oRange = oDocument.Range(start:=oDocument.Paragraphs(p).Range.Start, End:=oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        index = oRange.Font.Animation
        Select Case oRange.Font.Animation
            Case WdAnimation.wdAnimationBlinkingBackground
                TStr = "閃色的背景"
            Case WdAnimation.wdAnimationLasVegasLights
                TStr = "霓虹燈"
            Case WdAnimation.wdAnimationMarchingBlackAnts
                TStr = "黑色流動外框"
            Case WdAnimation.wdAnimationMarchingRedAnts
                TStr = "紅色流動外框"
            Case WdAnimation.wdAnimationNone
            Case WdAnimation.wdAnimationShimmer
                TStr = "閃爍的文字"
            Case WdAnimation.wdAnimationSparkleText
                TStr = "閃光文字"

        End Select
        getParagraphsFontAnimation = TStr
        Exit Function
Err_Trap:
        getParagraphsFontAnimation = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Reads the animation once over the whole span p to pEnd. When the span mixes animations, Word
    ''' reports a value that matches no case, so the result stays "".
    ''' </summary>
    Public Function getParagraphsFontAnimation(ByVal p As Integer, ByVal pEnd As Integer) As String
        Dim TStr As String = ""

        If pEnd = 0 Then
            pEnd = oDocument.Paragraphs.Count
        End If
        On Error GoTo Err_Trap
        oRange = oDocument.Range(start:=oDocument.Paragraphs(p).Range.Start, End:=oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()

        Select Case oRange.Font.Animation
            Case WdAnimation.wdAnimationBlinkingBackground
                TStr = "閃色的背景"
            Case WdAnimation.wdAnimationLasVegasLights
                TStr = "霓虹燈"
            Case WdAnimation.wdAnimationMarchingBlackAnts
                TStr = "黑色流動外框"
            Case WdAnimation.wdAnimationMarchingRedAnts
                TStr = "紅色流動外框"
            Case WdAnimation.wdAnimationNone
            Case WdAnimation.wdAnimationShimmer
                TStr = "閃爍的文字"
            Case WdAnimation.wdAnimationSparkleText
                TStr = "閃光文字"
        End Select
        getParagraphsFontAnimation = TStr
        Exit Function
Err_Trap:
        getParagraphsFontAnimation = ""
        Exit Function
    End Function
End Class
