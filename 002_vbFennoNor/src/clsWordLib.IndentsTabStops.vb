' Reads formatting from paragraphs of the Word document held by the class and returns it as text,
' numbers or a Range: character borders and shading, left, right and first-line indents, tab
' stops, text orientation and font name. It also runs a few Find searches. Most readers rebuild
' the shared oRange over paragraph p, or p through pEnd, then often call Select, which moves
' Word's visible selection. Point lengths are divided by 28.35 to give centimetres, and Word enum
' values are passed to the Name* helpers. In methods with an On Error handler, a failure returns
' an empty string, 0 or Nothing, the same as an empty result. The two-argument tab-stop overloads
' call the one-paragraph readers once per paragraph and join the distinct results with
' backslashes, while the Find methods act on the application Selection rather than on oRange.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports kcTwr = kc.clsTWRs
Imports kcOPrt = kc.clsOPRTs
Imports kcWrd = kc.clsWordLib
Imports kcDt = kc.clsDataLib
Imports oWord = Microsoft.Office.Interop.Word
Imports kcVB = kc.clsVBLib
Imports vbRtns = kc.mwkRoutines
Imports kcStr = kc.clsStrLib
Imports oRegexp = System.Text.RegularExpressions
Imports System.Runtime.InteropServices


Partial Public Class clsWordLib

    '意義： WordApplication 物件


    '意義： Document 物件

    '意義： Range 物件
    Public Function z_getParagraphsCharBordersLineStyle(ByVal p As Integer, ByVal pEnd As Integer, ByVal BordersIndex As Integer) As String
        On Error GoTo ErrorHandler
        Dim BorderIndex As Integer
        ' A pEnd of 0 means the last paragraph, so (3, 0) spans from paragraph 3 to the end of the
        ' document.
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        ' The range runs from the start of paragraph p to the end of paragraph pEnd and replaces
        ' what oRange held, so any later use of oRange in the class sees this range.
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(pEnd).Range.End)
        oRange.Select()
        ' BordersIndex 1 to 6 selects left, bottom, top, right, horizontal or vertical; any other
        ' value leaves BorderIndex at its default 0, which is passed to Borders unchanged.
        Select Case BordersIndex
            Case 1
                BorderIndex = oWord.WdBorderType.wdBorderLeft
            Case 2
                BorderIndex = oWord.WdBorderType.wdBorderBottom
            Case 3
                BorderIndex = oWord.WdBorderType.wdBorderTop
            Case 4
                BorderIndex = oWord.WdBorderType.wdBorderRight
            Case 5
                BorderIndex = oWord.WdBorderType.wdBorderHorizontal
            Case 6
                BorderIndex = oWord.WdBorderType.wdBorderVertical
        End Select
        ' The value is read from Font.Borders, the character borders of the text, not the
        ' paragraph borders. Its WdLineStyle is converted to Integer and named by NameLineStyle. A
        ' failure, such as p past the last paragraph, returns an empty string.
        Return NameLineStyle(CInt(oRange.Font.Borders(BorderIndex).LineStyle))
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsCharBordersLineWidth()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註: 暫時不用
    '-------------------------------------------------------------------------
    Public Function getParagraphsCharBordersLineWidth(ByVal p As Integer, ByVal BordersIndex As Integer) As Single
        On Error GoTo ErrorHandler

        Dim BorderIndex As Integer
        ' Only paragraph p is read; there is no pEnd overload here.
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        oRange.Select()
        Select Case BordersIndex
            Case 1
                BorderIndex = oWord.WdBorderType.wdBorderLeft
            Case 2
                BorderIndex = oWord.WdBorderType.wdBorderBottom
            Case 3
                BorderIndex = oWord.WdBorderType.wdBorderTop
            Case 4
                BorderIndex = oWord.WdBorderType.wdBorderRight
            Case 5
                BorderIndex = oWord.WdBorderType.wdBorderHorizontal
            Case 6
                BorderIndex = oWord.WdBorderType.wdBorderVertical
        End Select
        ' The width goes through CInt before it is returned as a Single, so the result is the
        ' whole-number WdLineWidth value. An error returns 0, which cannot be told apart from a
        ' real zero.
        Return CInt(oRange.Font.Borders(BorderIndex).LineWidth)
        Exit Function
ErrorHandler:
        Return 0
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsCharBordersColor()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註: 暫時不用
    '-------------------------------------------------------------------------
    Public Function getParagraphsCharBordersColor(ByVal p As Integer, ByVal BordersIndex As Integer) As String
        On Error GoTo ErrorHandler
        Dim BorderIndex As Integer
        ' Unlike the two readers above, this one does not select the range, so the visible
        ' selection stays where it was.
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        BorderIndex = 0
        ' Only 1 to 4 are mapped here. The values 5 and 6, which the line-style reader accepts,
        ' fall through with BorderIndex still 0.
        Select Case BordersIndex
            Case 1
                BorderIndex = oWord.WdBorderType.wdBorderLeft
            Case 2
                BorderIndex = oWord.WdBorderType.wdBorderBottom
            Case 3
                BorderIndex = oWord.WdBorderType.wdBorderTop
            Case 4
                BorderIndex = oWord.WdBorderType.wdBorderRight
        End Select
        Return NameColorIndex(CInt(oRange.Font.Borders(BorderIndex).ColorIndex))
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsFontShadingForegroundPatternColor()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function getParagraphsFontShadingForegroundPatternColor(ByVal p As Integer) As Long
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        oRange.Select()
        ' The shading colour is returned as a raw number, not a name. It is cast to Integer and
        ' widened to Long, so negative WdColor values keep their sign.
        Return CInt(oRange.Font.Shading.ForegroundPatternColor)
        Exit Function
ErrorHandler:
        Return 0
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsFontShadingBackgroundPatternColor()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function getParagraphsFontShadingBackgroundPatternColor(ByVal p As Integer) As Long
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        oRange.Select()
        ' Same steps as the foreground reader, but for BackgroundPatternColor. An error returns 0,
        ' the same as a real colour value of 0.
        Return CInt(oRange.Font.Shading.BackgroundPatternColor)
        Exit Function
ErrorHandler:
        Return 0
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatLeftIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatLeftIndent(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' LeftIndent is in points, and 28.35 points make about one centimetre, so 56.7 gives
        ' "左縮2.00cm". The "#0.00" pattern always keeps one whole digit and two decimals, so
        ' -14.175 shows as "左縮-0.50cm".
        Return "左縮" & Format(oRange.ParagraphFormat.LeftIndent / 28.35, "#0.00").ToString() & "cm"
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatLeftIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatLeftIndent(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrorHandler
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' When the paragraphs in the range have different left indents, Word reports wdUndefined
        ' for the range, and that number is converted like any indent. The text is therefore a
        ' real indent only when the paragraphs agree.
        Return "左縮" & Format(oRange.ParagraphFormat.LeftIndent / 28.35, "#0.00").ToString() & "cm"
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatFirstLineIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatFirstLineIndent(ByVal p As Integer) As String
        On Error GoTo ErrorHandler

        Dim tmpFirstLineIndent As Single = 0
        Dim tmpIndent As String = "" ' 字串資料: 空白
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        tmpFirstLineIndent = oRange.ParagraphFormat.FirstLineIndent
        ' The sign chooses the word: positive gives "縮排", negative gives "凸排", and zero matches
        ' neither case, so no prefix is added. Because of Math.Abs no minus sign appears: -21.2625
        ' points gives "凸排0.75cm", and 0 gives "0.00cm".
        Select Case tmpFirstLineIndent
            Case Is > 0
                tmpIndent = "縮排"
            Case Is < 0
                tmpIndent = "凸排"
        End Select
        Return tmpIndent & Format(Math.Abs(tmpFirstLineIndent) / 28.35, "0.00").ToString() & "cm"
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatFirstLineIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatFirstLineIndent(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrorHandler

        Dim tmpFirstLineIndent As Single = 0
        Dim tmpIndent As String = "" ' 字串資料: 空白
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' If the first-line indents in the range differ, the value is wdUndefined, which is
        ' positive and is therefore labelled "縮排".
        tmpFirstLineIndent = oRange.ParagraphFormat.FirstLineIndent
        Select Case tmpFirstLineIndent
            Case Is > 0
                tmpIndent = "縮排"
            Case Is < 0
                tmpIndent = "凸排"
        End Select
        Return tmpIndent & Format(Math.Abs(tmpFirstLineIndent) / 28.35, "0.00").ToString() & "cm"
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatRightIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatRightIndent(ByVal p As Integer) As String
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Same conversion as the left indent, with the "右縮" prefix; for example, 28.35 points
        ' gives "右縮1.00cm".
        Return "右縮" & Format(oRange.ParagraphFormat.RightIndent / 28.35, "#0.00").ToString() & "cm"

        Exit Function
ErrorHandler:
        Return ""   ' 字串資料: 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatRightIndent()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '附註:
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatRightIndent(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo ErrorHandler
        If pEnd = 0 Then pEnd = oDocument.Paragraphs.Count
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        Return "右縮" & Format(oRange.ParagraphFormat.RightIndent / 28.35, "#0.00").ToString() & "cm"

        Exit Function
ErrorHandler:
        Return ""   ' 字串資料: 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsTabStopsPosition()
    '輸入:　p 段落, stopIndex 定位點序號
    '輸出:
    '說明:　
    '傳回:　定位點位置又稱 定位點索引 單位公分
    '附註:  僅傳回 1 個定位點
    '-------------------------------------------------------------------------
    Public Function getParagraphsTabStopsPosition(ByVal p As Integer, ByVal stopIndex As Long) As Single
        On Error GoTo ErrorHandler

        Dim tmpTabStop As oWord.TabStop
        Dim iCount As Integer = 1
        Dim tmpTabStopsPosition As Single = 0

        ' Tab stops are read directly from paragraph p, so neither oRange nor the selection
        ' changes. Stops are counted from 1, and the position of the stop whose count equals
        ' stopIndex is returned in centimetres as an unformatted Single. Stops at 56.7 and 113.4
        ' points with stopIndex 2 give 4.0.
        For Each tmpTabStop In oDocument.Paragraphs.Item(p).TabStops
            If iCount = stopIndex Then
                Return CSng(tmpTabStop.Position / 28.35)
            End If
            iCount += 1
        Next

        ' This is reached when stopIndex is 0, negative or larger than the number of tab stops,
        ' and it returns the same 0 as an error.
        Return tmpTabStopsPosition

        Exit Function
ErrorHandler:
        Return 0  ' 浮點數資料: 數值0
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsTabStopsAlignment()
    '輸入:　p 段落, stopIndex 定位點序號
    '輸出:
    '說明:　
    '傳回:　定位點類型
    '附註:  僅傳回 1 個定位點
    '-------------------------------------------------------------------------
    Public Function getParagraphsTabStopsAlignment(ByVal p As Integer, ByVal stopIndex As Long) As String
        Dim tmpTabStop As oWord.TabStop
        Dim iCount As Integer = 1
        On Error GoTo ErrorHandler

        Dim tmpTabAlignment As String = ""   ' 字串資料, 空白

        ' Counts stops the same way as the position reader, but passes the stop's WdTabAlignment
        ' to NameAlignTab. An index with no matching stop falls out of the loop and returns the
        ' empty string.
        For Each tmpTabStop In oDocument.Paragraphs.Item(p).TabStops
            If iCount = stopIndex Then
                Return NameAlignTab(CInt(tmpTabStop.Alignment))
            End If
            iCount += 1
        Next
        Return tmpTabAlignment
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsTabStopsLeader()
    '輸入:　p 段落, stopIndex 定位點序號
    '輸出:
    '說明:　
    '傳回:　定位點 填補符號
    '附註: 暫時不用
    '-------------------------------------------------------------------------
    Public Function getParagraphsTabStopsLeader(ByVal p As Integer, ByVal stopIndex As Long) As String
        Dim tmpTabStop As oWord.TabStop
        Dim iCount As Integer = 1
        On Error GoTo ErrorHandler

        Dim tmpTabLeader As String = ""   ' 字串資料: 空白
        For Each tmpTabStop In oDocument.Paragraphs.Item(p).TabStops
            If iCount = stopIndex Then
                ' This is the leader counterpart of the two readers above; it names the
                ' WdTabLeader value with NameTabLeader.
                Return NameTabLeader(CInt(tmpTabStop.Leader))
            End If
            iCount += 1
        Next
        Return tmpTabLeader
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料: 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsSingleText_Property()
    '輸入:　p 段落, wIndex 字元序號
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function getParagraphsSingleText_Property(ByVal p As Integer, ByVal wIndex As Integer) As oWord.Range

        On Error GoTo ErrorHandler
        Dim tmpRangeChars As oWord.Range = Nothing
        ' oRange is set to paragraph p but not selected. Characters are counted from 1 within the
        ' paragraph, so wIndex 1 is its first character, and the paragraph mark is the last item.
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        Return oRange.Characters.Item(wIndex)
        Exit Function
ErrorHandler:
        ' Nothing is returned when p or wIndex is out of range, so callers must check the result
        ' before using it.
        Return tmpRangeChars
    End Function

    '-------------------------------------------------------------------------
    '名稱:  getContentOrientation()
    '輸入:　 
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function getContentOrientation() As String
        On Error GoTo ErrorHandler
        ' Covers the whole document body. Orientation is the WdTextOrientation of that range,
        ' which NameContentOrientation turns into text.
        oRange = oDocument.Range(oDocument.Content.Start, oDocument.Content.End)
        oRange.Select()
        Return NameContentOrientation(CInt(oRange.Orientation))
        Exit Function
ErrorHandler:
        Return ""
    End Function
    '-------------------------------------------------------------------------
    '名稱:  zz_getContentFontName()             內容字體名稱
    '輸入:　 
    '回傳:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function zz_getContentFontName() As String
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Content.Start, oDocument.Content.End)
        oRange.Select()
        ' The name is read for the whole body, so it names one font only when the body uses one
        ' font throughout.
        Return oRange.Font.Name
        Exit Function
ErrorHandler:
        Return ""
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphsBackgroundPatternColor()
    '輸入:　 p
    '回傳:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function getParagraphsBackgroundPatternColor(ByVal p As Integer) As Single
        'Shading 為 Font的屬性-----4.BackgroundPatternColor
        On Error GoTo ErrorHandler
        oRange = oDocument.Range(oDocument.Paragraphs.Item(p).Range.Start, oDocument.Paragraphs.Item(p).Range.End)
        oRange.Select()
        ' Returns the same value as getParagraphsFontShadingBackgroundPatternColor, but as a
        ' Single instead of a Long.
        Return CInt(oRange.Font.Shading.BackgroundPatternColor)
        Exit Function
ErrorHandler:
        Return 0 '無顏色
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsPosition()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '傳回:　段落全部定位點位置 單位公分
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsPosition(ByVal p As Integer) As String
        On Error GoTo ErrorHandler

        Dim tmpTabStop As oWord.TabStop
        Dim tmpTabStopsPosition As String = ""   ' 字串資料, 空白
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Every tab stop of the paragraph, in position order, joined with no separator.
        For Each tmpTabStop In oRange.ParagraphFormat.TabStops
            ' Each position is formatted like the indents, so stops at 56.7 and 113.4 points give
            ' "2.00cm4.00cm". A paragraph with no tab stops gives an empty string.
            tmpTabStopsPosition &= Format(tmpTabStop.Position / 28.35, "#0.00").ToString() & "cm"
        Next
        Return tmpTabStopsPosition
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsAlignment()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '傳回:　段落全部定位點類型
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsAlignment(ByVal p As Integer) As String
        On Error GoTo ErrorHandler

        Dim tmpTabStop As oWord.TabStop
        Dim tmpTabStopsAlignment As String = ""   ' 字串資料, 空白
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Every tab stop of the paragraph, in position order, joined with no separator.
        For Each tmpTabStop In oRange.ParagraphFormat.TabStops
            ' Each stop adds its NameAlignTab text. A paragraph with no stops gives an empty
            ' string, which the range overload below skips while nothing has been collected.
            tmpTabStopsAlignment &= NameAlignTab(CInt(tmpTabStop.Alignment))
        Next
        Return tmpTabStopsAlignment
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsLeader()
    '輸入:　p 段落
    '輸出:
    '說明:　
    '傳回:　段落全部定位點 填補符號
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsLeader(ByVal p As Integer) As String
        On Error GoTo ErrorHandler

        Dim tmpTabStop As oWord.TabStop
        Dim tmpTabStopsLeader As String = ""   ' 字串資料, 空白
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Every tab stop of the paragraph, in position order, joined with no separator.
        For Each tmpTabStop In oRange.ParagraphFormat.TabStops
            ' Iterates the same TabStops collection as the position and alignment readers, so the
            ' three strings follow the stops in the same order.
            tmpTabStopsLeader &= NameTabLeader(CInt(tmpTabStop.Leader))
        Next
        Return tmpTabStopsLeader
        Exit Function
ErrorHandler:
        Return ""   ' 字串資料, 空白
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsPosition()
    '輸入:　p 段落, p2 段落-2
    '輸出:
    '說明:　
    '傳回:　定位點位置又稱 定位點索引 單位公分
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsPosition(ByVal p As Integer, ByVal p2 As Integer) As String

        Dim tmpTabStopsPosition As String = ""
        Dim OtherTabStopsPosition As String = ""
        Dim i As Integer = p

        ' A p2 below p is raised to p, so only paragraph p is read. Unlike the indent overloads, 0
        ' does not mean the last paragraph: (5, 0) reads paragraph 5 alone.
        If i >= p2 Then p2 = i

        While i <= p2
            ' There is no error handler here; the one-paragraph reader already turns a failure,
            ' such as an index past the last paragraph, into an empty string.
            tmpTabStopsPosition = getParagraphFormatTabStopsPosition(i)
            ' While nothing has been collected, the next value replaces the empty string, so
            ' leading paragraphs without tab stops are skipped: "", "", A gives "A".
            If OtherTabStopsPosition = "" Then
                OtherTabStopsPosition = tmpTabStopsPosition
            Else
                ' InStrRev finds the last backslash, and Mid takes the text after it, or the whole
                ' string when there is no backslash. Only the latest segment is compared, so A, B,
                ' A gives "A\B\A".
                If Not Mid(OtherTabStopsPosition, InStrRev(OtherTabStopsPosition, "\") + 1) = tmpTabStopsPosition Then
                    ' Each value is merged against the last value joined, so a repeat of the
                    ' paragraph before is dropped. For A, A, B, B this gives "A\B", and an empty
                    ' value after "A" gives "A\".
                    OtherTabStopsPosition = OtherTabStopsPosition & "\" & tmpTabStopsPosition
                Else
                    '不做任何處理
                End If
            End If

            i = i + 1
        End While

        Return OtherTabStopsPosition

    End Function

    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsAlignment()
    '輸入:　p 段落, p2 段落-2
    '輸出:
    '說明:　
    '傳回:　定位點類型
    '附註:  僅傳回 1 個定位點
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsAlignment(ByVal p As Integer, ByVal p2 As Integer) As String
        Dim tmpTabStopsAlignment As String = ""
        Dim OtherTabStopsAlignment As String = ""
        Dim i As Integer = p

        If i >= p2 Then p2 = i

        While i <= p2
            ' Uses the same walk and merge as the position overload, applied to each paragraph's
            ' joined alignment names. A p2 of 0, or any p2 below p, reads paragraph p alone.
            tmpTabStopsAlignment = getParagraphFormatTabStopsAlignment(i)
            If OtherTabStopsAlignment = "" Then
                OtherTabStopsAlignment = tmpTabStopsAlignment
            Else
                If Not Mid(OtherTabStopsAlignment, InStrRev(OtherTabStopsAlignment, "\") + 1) = tmpTabStopsAlignment Then
                    OtherTabStopsAlignment = OtherTabStopsAlignment & "\" & tmpTabStopsAlignment
                Else
                    '不做任何處理
                End If
            End If

            i = i + 1
        End While

        Return OtherTabStopsAlignment
    End Function
    '-------------------------------------------------------------------------
    '名稱:  getParagraphFormatTabStopsLeader()
    '輸入:　p 段落, p2 段落-2
    '輸出:
    '說明:　
    '傳回:　定位點 填補符號
    '附註: 暫時不用
    '-------------------------------------------------------------------------
    Public Function getParagraphFormatTabStopsLeader(ByVal p As Integer, ByVal p2 As Integer) As String
        Dim tmpTabStopsLeader As String = ""
        Dim OtherTabStopsLeader As String = ""
        Dim i As Integer = p

        If i >= p2 Then p2 = i

        While i <= p2
            ' Uses the same merge for leader names. The three range overloads repeat this logic,
            ' so a change to how values are joined must be made in each.
            tmpTabStopsLeader = getParagraphFormatTabStopsLeader(i)
            If OtherTabStopsLeader = "" Then
                OtherTabStopsLeader = tmpTabStopsLeader
            Else
                If Not Mid(OtherTabStopsLeader, InStrRev(OtherTabStopsLeader, "\") + 1) = tmpTabStopsLeader Then
                    OtherTabStopsLeader = OtherTabStopsLeader & "\" & tmpTabStopsLeader
                Else
                    '不做任何處理
                End If
            End If

            i = i + 1
        End While

        Return OtherTabStopsLeader
    End Function
    '-------------------------------------------------------------------------
    '名稱:  Demo_getContentFindColorIndex()
    '輸入:　 
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function Demo_getContentFindColorIndex(ByVal findText As String) As String

        With oWordApplic.Selection
            ' Setting Start to 0 moves the selection's start to the beginning of the document
            ' while its end stays where it was.
            .Start = 0
            .Find.ClearFormatting()
            With .Find
                .Text = findText
                .Forward = True
                ' ClearFormatting together with Format = False makes the search match text only,
                ' and wdFindContinue lets it wrap past the end of the document.
                .Wrap = oWord.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            If .Find.Found = True Then
                ' On a match, the selection becomes the found text, and its font name, size and
                ' ColorIndex are shown joined with no separator. When the function returns
                ' normally, the result is an empty string.
                MsgBox(.Font.Name & .Font.Size & .Font.ColorIndex)
            End If
        End With
        Return ""
    End Function
    '-------------------------------------------------------------------------
    '名稱:  GetContentFindTextFlag()            內容特定搜尋文字的 標記      edit 20140724
    '輸入:　 
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function GetContentFindTextFlag(ByVal findText As String) As Boolean
        ' An empty findText returns False before the selection is touched.
        If Len(findText) = 0 Then Return False

        With oWordApplic.Selection
            ' HomeKey with wdExtend stretches the selection back to the start of the story, and
            ' Start = 0 then keeps it there, so the search starts from the top of the document.
            .HomeKey(oWord.WdUnits.wdStory, oWord.WdMovementType.wdExtend)
            .Start = 0
            .Find.ClearFormatting()
            With .Find
                .Text = findText
                .Forward = True
                .Wrap = oWord.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchByte = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            .Find.Execute()
            ' Found tells whether Execute matched; after a match, the selection is left on the
            ' found text.
            Return .Find.Found
        End With
    End Function
    '-------------------------------------------------------------------------
    '名稱:  GetContentFindTextChrW()            內容特定搜尋文字的 文字ChrW(TextchrW)      edit 20140724
    '輸入:　 
    '輸出:
    '說明:　
    '-------------------------------------------------------------------------
    Public Function GetContentFindTextChrW(ByVal TextchrW As Long, ByVal pgIndex As Integer,
                                           ByVal charIndex As Integer) As Boolean

        With oWordApplic.Selection
            .Start = 0
            ' From the top, MoveDown by pgIndex paragraphs and MoveRight by charIndex characters
            ' set where the search starts; 0 or negative values skip the move. Because
            ' wdFindContinue wraps, a match earlier in the document can still be found.
            If pgIndex > 0 Then .MoveDown(oWord.WdUnits.wdParagraph, pgIndex)
            If charIndex > 0 Then .MoveRight(oWord.WdUnits.wdCharacter, charIndex)
            .Find.ClearFormatting()

            With .Find
                ' TextchrW is narrowed with CInt and turned into one character by ChrW, which
                ' accepts -32768 through 65535. A larger code raises an error, and with no handler
                ' here it reaches the caller.
                .Text = ChrW(CInt(TextchrW))
                .Forward = True : .Wrap = oWord.WdFindWrap.wdFindContinue
                .Format = False : .MatchCase = False
                .MatchWholeWord = False : .MatchByte = False
                .MatchWildcards = False : .MatchSoundsLike = False : .MatchAllWordForms = False
            End With

            .Find.Execute()
            If .Find.Found Then
            Else
                ' When nothing matches, a message box shows "找不到" followed by the numeric code;
                ' for example, 65 gives "找不到65", and False is still returned.
                MsgBox("找不到" & TextchrW)
            End If
            Return .Find.Found
        End With

    End Function
End Class
