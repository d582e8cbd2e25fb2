' Each method reads the formatting, count or surrounding text of a search hit in a Word document
' through the shared Word Selection. Most methods move to the start of the story, select paragraph
' p, then run Find inside that selection, so each hit is looked for only from paragraph p onward.
' Each method leaves the application's Selection on its last hit, so no call can rely on where an
' earlier call left it. Results are short label strings built by concatenation, and most methods
' turn any error into an empty string or zero. GetParagraphsFindTextMuiltCount combines
' GetParagraphsFindTextFlag and GetParagraphsFindTextCount over a range of paragraphs.
Imports System
Imports System.Data
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Color
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Partial Public Class clsWordLib

    ''' <summary>
    ''' Returns font name, size, colour and bold/italic labels of the first FindText2 hit in
    ''' paragraph p (1-based, as Word collections are), or "" when there is no hit or any Word call
    ''' fails.
    ''' </summary>
    Public Function GetParagraphsFindFontSizeColorItalicBold(ByVal p As Integer, ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        GetParagraphsFindFontSizeColorItalicBold = ""
        Dim strSize As String = ""
        Dim strColor As String = ""
        Dim strItalic As String = ""
        Dim strBold As String = ""
        Dim strFontName As String = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        ' Executing Find on a non-collapsed selection searches only inside it; on a hit the
        ' Selection moves onto the found text, so the Font reads below describe just that text.
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        ' Clears format criteria left on the shared Find object by earlier searches, which would
        ' otherwise silently restrict this text search.
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        If oSelection.Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone) Then
            strFontName = oSelection.Font.Name
            strSize = oSelection.Font.Size.ToString & "pt"
            strColor = NameColor(oSelection.Font.Color)
            ' Word reports True as -1; a hit with mixed bold (Word's undefined value) or 0 adds no
            ' label.
            strBold = IIf(oSelection.Font.Bold = -1, "粗字", "")
            strItalic = IIf(oSelection.Font.Italic = -1, "斜體", "")
        End If
        ' Fixed order name, size, colour, bold, italic, e.g. a 12 pt bold hit gives name & "12pt"
        ' & colour & "粗字".
        GetParagraphsFindFontSizeColorItalicBold = strFontName & strSize & strColor & strBold & strItalic
        GoTo ex2
ex1:    GetParagraphsFindFontSizeColorItalicBold = ""
ex2:
    End Function

    ''' <summary>
    ''' Same lookup as GetParagraphsFindFontSizeColorItalicBold, with the text shading's foreground
    ''' and then background pattern colours appended to the result.
    ''' </summary>
    Public Function GetParagraphsFindFontGroundPatternColor(ByVal p As Integer, ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        GetParagraphsFindFontGroundPatternColor = ""
        Dim strSize As String = ""
        Dim strColor As String = ""
        Dim strItalic As String = ""
        Dim strBold As String = ""
        Dim strFontName As String = ""
        Dim strFontForeground As String = ""
        Dim strFontBackground As String = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        If oSelection.Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone) Then
            strFontName = oSelection.Font.Name
            strSize = oSelection.Font.Size.ToString & "pt"
            strColor = NameColor(oSelection.Font.Color)
            strBold = IIf(oSelection.Font.Bold = -1, "粗字", "")
            strItalic = IIf(oSelection.Font.Italic = -1, "斜體", "")
            strFontForeground = NameColor(oSelection.Font.Shading.ForegroundPatternColor)
            strFontBackground = NameColor(oSelection.Font.Shading.BackgroundPatternColor)
        End If
        GetParagraphsFindFontGroundPatternColor = strFontName & strSize & strColor & strBold & strItalic & strFontForeground & strFontBackground
        GoTo ex2
ex1:    GetParagraphsFindFontGroundPatternColor = ""
ex2:
    End Function

    ''' <summary>
    ''' Returns the colour of the first FindText2 hit in paragraph p plus its vertical offset, e.g.
    ''' Position -3 gives colour &amp; "下移3pt" and Position 2 gives colour &amp; "上移2pt".
    ''' </summary>
    Public Function GetParagraphsFindFontColorPosition(ByVal p As Integer, ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        GetParagraphsFindFontColorPosition = ""
        Dim strSize As String = ""
        Dim strColor As String = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        If oSelection.Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone) Then
            strColor = NameColor(oSelection.Font.Color)
            ' An unshifted hit (Position 0) adds no offset text, so the result is the colour
            ' alone.
            If oSelection.Font.Position <> 0 Then
                strSize = IIf(oSelection.Font.Position > 0, "上移", "下移") & Math.Abs(oSelection.Font.Position).ToString & "pt"
            End If
        End If
        GetParagraphsFindFontColorPosition = strColor & strSize
        GoTo ex2
ex1:    GetParagraphsFindFontColorPosition = ""
ex2:
    End Function

    ''' <summary>
    ''' Returns the underline style followed by the underline colour of the first FindText2 hit in
    ''' paragraph p; style comes first, unlike the colour-first order in the other methods.
    ''' </summary>
    Public Function GetParagraphsFindFontUnderLineColor(ByVal p As Integer, ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        GetParagraphsFindFontUnderLineColor = ""
        Dim strSize As String = ""
        Dim strColor As String = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        If oSelection.Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone) Then
            strColor = NameColor(oSelection.Font.UnderlineColor)
            strSize = NameUnderLine(oSelection.Font.Underline)
        End If
        GetParagraphsFindFontUnderLineColor = strSize & strColor
        GoTo ex2
ex1:    GetParagraphsFindFontUnderLineColor = ""
ex2:
    End Function

    ''' <summary>
    ''' Returns shading texture percentage, background and foreground pattern colours of the first
    ''' FindText2 hit in paragraph p.
    ''' </summary>
    Public Function GetParagraphsFindFontShading(ByVal p As Integer, ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        ' An empty search text returns "" at once, before the Selection is touched.
        If Len(FindText2) = 0 Then
            Return ""
        End If

        Dim strSize As String = ""
        Dim strBackgroundP As String = ""
        Dim strForegroundP As String = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        If oSelection.Find.Execute(FindText:=FindText2, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone) Then
            ' Word texture values are in tenths of a percent, so dividing by 1000 gives a fraction
            ' that "00%" prints as a percentage: 250 becomes 0.25 and "25%", while no texture (0)
            ' gives "00%".
            strSize = Format(oSelection.Font.Shading.Texture / 1000, "00%").ToString   '百分比
            strBackgroundP = NameColor(oSelection.Font.Shading.BackgroundPatternColor)
            strForegroundP = NameColor(oSelection.Font.Shading.ForegroundPatternColor)
        End If
        GetParagraphsFindFontShading = strSize & strBackgroundP & strForegroundP
        GoTo ex2
ex1:    GetParagraphsFindFontShading = ""
ex2:
    End Function

    ''' <summary>
    ''' Finds the cIndex-th (1-based) occurrence of the character with code TextchrW from paragraph
    ''' p onward and returns it with the text after it; "字元不符" means too few occurrences, "" means a
    ''' Word error.
    ''' </summary>
    Public Function GetParagraphsFindCharAscW(ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
Re:     On Error GoTo ex1
        Dim count As Integer
        GetParagraphsFindCharAscW = "字元不符"
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        count = 1
        With oSelection.Find
            ' The single character is searched literally, with case, wildcards and word forms all
            ' off so only that exact character matches.
            .Text = ChrW(TextchrW)
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop   'False不會自動從文件開頭再搜尋一次
            .Format = False          '取代格式實施？False不
            .MatchCase = False       '區分大小寫？False不
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False  '使用萬用字元？True使用
            .MatchSoundsLike = False  '使用括音對應？True會
            .MatchAllWordForms = False 'Find a word and all of its different forms掌握字的所有其他形式？
        End With
        oSelection.Find.Execute()
        ' count holds the number of the current hit; a cIndex of 0 or below never equals it, so
        ' the loop runs out and the mismatch text is returned.
        While oSelection.Find.Found
            If cIndex = count Then
                ' Extends the selection 10 characters past the hit, so the returned text is the
                ' found character plus up to 10 following characters, trimmed and with CR-LF pairs
                ' removed.
                oSelection.MoveRight(Unit:=WdUnits.wdCharacter, Count:=10, Extend:=WdMovementType.wdExtend)
                Return Trim(Replace(oSelection.Text, vbCrLf, ""))

            End If
            count = count + 1
            ' Collapsing to the end of the hit stops the next Execute from finding the same
            ' character again; extending down one paragraph gives the next search a range to look
            ' in.
            oSelection.Collapse(Direction:=WdCollapseDirection.wdCollapseEnd)    '完成後往下位移一段,繼續搜尋
            oSelection.MoveDown(Unit:=WdUnits.wdParagraph, Count:=1, Extend:=WdMovementType.wdExtend)
            oSelection.Find.Execute()
        End While
        oSelection = Nothing


        GoTo ex2
ex1:    GetParagraphsFindCharAscW = ""
ex2:
    End Function

    ''' <summary>
    ''' Same walk as GetParagraphsFindCharAscW, but the cIndex-th hit is described as character
    ''' code, size, italic, bold and colour, e.g. code 65 at 12 pt italic gives "6512pt斜體" &amp;
    ''' colour; fewer hits or an error give "".
    ''' </summary>
    Public Function GetParagraphsFindCharAscWSizeColorItalicBold(ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As String
Re:     On Error GoTo ex1
        Dim count As Integer

        GetParagraphsFindCharAscWSizeColorItalicBold = ""
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        count = 1
        With oSelection.Find
            .Text = ChrW(TextchrW)
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop   'False不會自動從文件開頭再搜尋一次
            .Format = False          '取代格式實施？False不
            .MatchCase = False       '區分大小寫？False不
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False  '使用萬用字元？True使用
            .MatchSoundsLike = False  '使用括音對應？True會
            .MatchAllWordForms = False 'Find a word and all of its different forms掌握字的所有其他形式？
        End With
        oSelection.Find.Execute()
        While oSelection.Find.Found
            If cIndex = count Then
                ' AscW of the search text gives back TextchrW's character code, not something read
                ' from the document; the bold label here is "加粗", not the "粗字" used elsewhere.
                GetParagraphsFindCharAscWSizeColorItalicBold = AscW(oSelection.Find.Text).ToString
                GetParagraphsFindCharAscWSizeColorItalicBold += oSelection.Font.Size.ToString & "pt"
                GetParagraphsFindCharAscWSizeColorItalicBold += IIf(oSelection.Font.Italic = -1, "斜體", "")
                GetParagraphsFindCharAscWSizeColorItalicBold += IIf(oSelection.Font.Bold = -1, "加粗", "")
                GetParagraphsFindCharAscWSizeColorItalicBold += NameColor(oSelection.Font.Color)
                Exit While
            End If
            count = count + 1
            oSelection.Collapse(Direction:=WdCollapseDirection.wdCollapseEnd)    '完成後往下位移一段,繼續搜尋
            oSelection.MoveDown(Unit:=WdUnits.wdParagraph, Count:=1, Extend:=WdMovementType.wdExtend)
            oSelection.Find.Execute()
        End While
        oSelection = Nothing
        GoTo ex2
ex1:    GetParagraphsFindCharAscWSizeColorItalicBold = ""
ex2:
    End Function

    ''' <summary>
    ''' Counts hits of FindText from paragraph p onward and returns the number as text, or "找不到："
    ''' followed by the search text when there is none; an error returns "".
    ''' </summary>
    Public Function GetParagraphsFindText(ByVal p As Integer, ByVal FindText As String) As String
Re:     On Error GoTo ex1
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        Dim count As Integer
        count = 0
        ' Each successful Execute moves the Selection onto the hit, and the collapse and extend
        ' below move the search range past it, so every occurrence is counted once.
        While oSelection.Find.Execute(FindText:=FindText, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone)
            count = count + 1
            oSelection.Collapse(Direction:=WdCollapseDirection.wdCollapseEnd)    '完成後往下位移一段,繼續搜尋
            oSelection.MoveDown(Unit:=WdUnits.wdParagraph, Count:=1, Extend:=WdMovementType.wdExtend)
        End While

        If count = 0 Then
            GetParagraphsFindText = "找不到：" & FindText
        Else
            GetParagraphsFindText = count.ToString
        End If
Ex0:    GoTo ex2
ex1:    GetParagraphsFindText = ""
ex2:
    End Function

    ''' <summary>
    ''' Searches the whole document for FindText2 and returns the hit count followed by a log of
    ''' formatting changes between consecutive hits; no hit gives "0".
    ''' </summary>
    Public Function GetParagraphsFindAllFontProperty(ByVal FindText2 As String) As String
Re:     On Error GoTo ex1
        Dim oSelection As Microsoft.Office.Interop.Word.Selection
        Dim strFontBold As String = ""
        Dim strFontColor As String = ""
        Dim iChangeFondCount As Long = 0
        Dim strFontItalic As String = ""
        Dim sChangeFond As String
        Dim strFontUnderLine As String
        Dim strFontSize As String
        Dim strFontColorSize As String
        Dim strPreFontColorSize As String = ""
        Dim fontName As String
        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        ' A collapsed Selection at position 0 makes Find search forward from the top of the
        ' document to its end, stopping there because of wdFindStop.
        oSelection.Start = 0
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        strFontColorSize = ""
        sChangeFond = ""
        strFontUnderLine = ""
        strFontSize = ""
        fontName = ""
        With oSelection.Find
            .Text = FindText2
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop   'False不會自動從文件開頭再搜尋一次
            .Format = False          '取代格式實施？False不
            .MatchCase = False       '區分大小寫？False不
            .MatchWholeWord = False
            .MatchByte = False
            .MatchWildcards = False  '使用萬用字元？True使用
            .MatchSoundsLike = False  '使用括音對應？True會
            .MatchAllWordForms = False 'Find a word and all of its different forms掌握字的所有其他形式？
        End With
        While oSelection.Find.Execute
            iChangeFondCount = iChangeFondCount + 1
            fontName = oSelection.Font.Name
            strFontBold = IIf(oSelection.Font.Bold = -1, "粗字", "")
            strFontItalic = IIf(oSelection.Font.Italic = -1, "斜體", "")
            strFontUnderLine = NameUnderLine(oSelection.Font.Underline)
            strFontSize = oSelection.Font.Size.ToString & "pt"
            strFontColor = NameColor(oSelection.Font.Color)
            ' The signature always ends in a size with "pt", so it is never empty and the Case ""
            ' branch below matches only the first hit.
            strFontColorSize = fontName & strFontBold & strFontItalic & strFontUnderLine & strFontSize & strFontColor

            ' This compares the previous hit's format with the current one, so only a change is
            ' appended. With formats A, B, B, A the result grows "A", "A2B", "A2B", "A2B4A", and
            ' the function returns "4A2B4A".
            Select Case strPreFontColorSize
                Case ""
                    sChangeFond = strFontColorSize
                Case strFontColorSize

                Case Is <> strFontColorSize
                    sChangeFond = sChangeFond & iChangeFondCount.ToString & strFontColorSize
            End Select
            strPreFontColorSize = strFontColorSize
            ' Collapsing to the hit's end makes the next Execute resume after it; without this the
            ' same text would be found forever.
            oSelection.Collapse(Direction:=WdCollapseDirection.wdCollapseEnd)
        End While
        GetParagraphsFindAllFontProperty = iChangeFondCount.ToString & sChangeFond
        GoTo ex2
ex1:    GetParagraphsFindAllFontProperty = ""
ex2:
    End Function

    ''' <summary>
    ''' Checks paragraphs p1 to p2 after a replacement: if any still contains FindText a message
    ''' naming both strings is returned, otherwise the number of FindText2 hits with "筆" appended,
    ''' or "" when there are none.
    ''' </summary>
    Public Function GetParagraphsFindTextMuiltCount(ByVal p1 As Integer, ByVal p2 As Integer, ByVal FindText As String, ByVal FindText2 As String) As String
        Dim countText As Integer
        GetParagraphsFindTextMuiltCount = ""
        countText = 0
        ' A p2 at or below p1 checks paragraph p1 alone, so p1 = 5, p2 = 3 looks at paragraph 5
        ' only.
        If p2 <= p1 Then
            p2 = p1
        End If
        For i As Integer = p1 To p2
            ' GetParagraphsFindTextFlag also returns True on a Word error, so an out-of-range
            ' paragraph produces the "still contains" message too.
            If GetParagraphsFindTextFlag(i, FindText) Then  '已無包含則取代為新字串
                GetParagraphsFindTextMuiltCount = "段落內尚有『" & FindText & "』,未取代成為『" & FindText2 & "』"
                ' Resetting the count keeps the later check from replacing the message with a
                ' partial total.
                countText = 0
                Exit For
            Else
                ' Each per-paragraph count runs from that paragraph onward, so it is added as
                ' returned.
                countText += GetParagraphsFindTextCount(i, FindText2)
            End If
        Next
        If countText > 0 Then
            GetParagraphsFindTextMuiltCount = countText.ToString & "筆"
        End If
    End Function

    ''' <summary>
    ''' Returns how many times FindText is found from paragraph p onward, as a number, or 0 on a
    ''' Word error.
    ''' </summary>
    Public Function GetParagraphsFindTextCount(ByVal p As Integer, ByVal FindText As String) As Long
Re:     On Error GoTo ex1
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        Dim count As Integer
        count = 0
        While oSelection.Find.Execute(FindText:=FindText, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone)
            count = count + 1
            oSelection.Collapse(Direction:=WdCollapseDirection.wdCollapseEnd)    '完成後往下位移一段,繼續搜尋
            oSelection.MoveDown(Unit:=WdUnits.wdParagraph, Count:=1, Extend:=WdMovementType.wdExtend)
        End While
        GetParagraphsFindTextCount = count
        GoTo ex2
ex1:    GetParagraphsFindTextCount = 0
ex2:
    End Function

    ''' <summary>
    ''' Returns whether the first search for FindText from paragraph p onward finds a hit, moving
    ''' the Selection onto it when it does.
    ''' </summary>
    Public Function GetParagraphsFindTextFlag(ByVal p As Integer, ByVal FindText As String) As Boolean
Re:     On Error GoTo ex1
        Dim oSelection As Microsoft.Office.Interop.Word.Selection

        oSelection = oWordApplic.Selection
        oSelection.HomeKey(Unit:=WdUnits.wdStory)
        oDocument.Paragraphs.Item(p).Range.Select()           '選取這段落
        oSelection.Find.ClearFormatting()
        oSelection.Find.Replacement.ClearFormatting()
        Dim count As Integer
        count = 0
        Return oSelection.Find.Execute(FindText:=FindText, MatchWildcards:=False, Forward:=True, Wrap:=WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=WdReplace.wdReplaceNone)

' Any error reports True, which callers read as the text still being present.
ex1:    Return True

    End Function

End Class
