' Reads drop-cap settings of paragraphs, and the content and formatting of table cells, from the
' Word document in oDocument through Office interop. Each value comes back as a display string:
' lengths are converted from points to centimetres, and labels come from Name* helpers. Most table
' getters come in two overloads. The single-cell one reads one property. The range one turns zero
' row or column bounds into whole rows or columns, calls the single-cell overload for each cell,
' and returns the shared value or a Chinese mismatch message. The getters catch errors with On
' Error GoTo and return a default instead, while the text search moves the shared Word selection
' of oWordApplic.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Partial Public Class clsWordLib
#Region "物件:段落"
#Region "搜尋"
    ''' <summary>
    ''' Counts how often FindText occurs from paragraph p onward and returns the count followed by
    ''' the text, e.g. three hits of "abc" give "3abc" and no hit gives "0abc". Hits before
    ''' paragraph p are never counted.
    ''' </summary>
    Public Function Demo_GetParagraphsFindText(ByVal p As Integer, ByVal FindText As String) As String
        Dim Count As Integer
        Dim WordApp As Word.Application = Me.oWordApplic
        Dim WordSel As Word.Selection = WordApp.Selection
        WordSel.HomeKey(Unit:=Word.WdUnits.wdStory)
        ' The first Execute runs inside this selected paragraph only. After that, the selection is
        ' re-extended to the end of the document, so later hits anywhere after it are found.
        oDocument.Paragraphs(p).Range.Select()
        WordSel.Find.ClearFormatting()
        WordSel.Find.Replacement.ClearFormatting()
        ' When Execute succeeds it moves the selection onto the hit. wdFindStop stops at the end
        ' of the current selection instead of wrapping to the start, which is what lets the loop
        ' end. wdReplaceNone leaves the text unchanged.
        Do While WordSel.Find.Execute(FindText:=FindText, MatchWildcards:=False, Forward:=True, _
                                      Wrap:=Word.WdFindWrap.wdFindStop, ReplaceWith:="", Replace:=Word.WdReplace.wdReplaceNone)
            Count = Count + 1

            ' Collapsing past the hit before extending to the end of the document makes the next
            ' Execute start after the last hit, so the same text is never counted twice and later
            ' paragraphs are searched too.
            WordSel.Collapse(Direction:=Word.WdCollapseDirection.wdCollapseEnd)
            WordSel.End = oDocument.Content.End
        Loop
        Return Count.ToString & FindText
    End Function
#End Region
#Region "首字下沉"
    ' 位置:  參數為 0 或 wdDropNone (無) 、 1 或 wdDropNormal (繞邊) 、 2 或 Word.WdDropPosition.wdDropMargin (靠邊)。
    Public Function GetParagraphsDropCapPosition(ByVal p As Integer) As String
        ' Maps the three WdDropPosition values of paragraph p to labels; any other value leaves
        ' aRet empty. L0 is reached only through an error, because the normal path returns before
        ' it.
        On Error GoTo L0
        Dim aRet As String = ""
        Select Case oDocument.Paragraphs(p).DropCap.Position
            Case Word.WdDropPosition.wdDropNone : aRet = "無"
            Case Word.WdDropPosition.wdDropNormal : aRet = "繞邊"
            Case Word.WdDropPosition.wdDropMargin : aRet = "靠邊"
        End Select
        Return aRet
L0:
        Return ""
    End Function
    '使用設定:輸入  首字下沉為 「無」時，此屬性值無效。
    Public Function GetParagraphsDropCapLinesToDrop(ByVal p As Integer) As String
        ' Returns the integer line count as decimal text, e.g. a three-line drop cap gives "3".
        ' Any error while reading paragraph p gives "".
        On Error GoTo L0
        Dim aRet As Integer
        aRet = oDocument.Paragraphs(p).DropCap.LinesToDrop
        Return aRet.ToString
L0:
        Return ""
    End Function
    ' 下沉之第一個字元所使用的字型。使用設定:輸入文字
    Public Function GetParagraphsDropCapFontName(ByVal p As Integer) As String
        ' Returns the drop cap's FontName as Word reports it, or "" if reading paragraph p raises
        ' an error.
        On Error GoTo L0
        Dim aRet As String
        aRet = oDocument.Paragraphs(p).DropCap.FontName
        Return aRet
L0:
        Return ""
    End Function
    '下沉文字與內文的距離　屬性：DistanceFromText
    ' 使用設定:輸入內建  台灣文件標準為 0.35 ,cm 
    Public Function GetParagraphsDropCapDistanceFromText(ByVal p As Integer) As String
        On Error GoTo L0
        ' Word reports DistanceFromText in points, and 28.35 points make one centimetre. Example:
        ' 9.92 / 28.35 ≈ 0.3499, which "#0.00" formats as "0.35", giving "0.35cm".
        Return Format(oDocument.Paragraphs(p).DropCap.DistanceFromText / 28.35, "#0.00") & "cm"
L0:
        Return ""
    End Function
#End Region
#End Region
#Region "物件:表格"
    Public Function getTableCellText(ByVal p As Long, ByVal row As Long, ByVal col As Long) As String
        ' Reads the text of cell (row, col) of table p. Only a p above the table count is rejected
        ' up front; other bad indexes reach L0 and give "".
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        ' Every Chr(13) is removed, including the paragraph marks between paragraphs inside the
        ' cell, so a multi-paragraph cell comes back joined with no separator.
        Return Replace(oDocument.Tables(p).Cell(row, col).Range.Text, Chr(13), "")
L0:
        Return ""
    End Function
    '在 Word 中設定表格載面寬度時會用到
    Public Function getTableCellWidth(ByVal p As Long, ByVal row As Long, ByVal col As Long) As String
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        ' Converts the cell width from points with the same 28.35 factor. "0.00" keeps a leading
        ' digit, e.g. 85.05 pt gives "3.00cm" and 14.175 pt gives "0.50cm".
        Return Format(oDocument.Tables(p).Cell(row, col).Width / 28.35, "0.00") & "cm"
L0:
        Return ""
    End Function
    '在 Word 中設定表格載面高度時會用到
    Public Function getTableCellHeight(ByVal p As Long, ByVal row As Long, ByVal col As Long) As String
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Dim dt As Single = oDocument.Tables(p).Cell(row, col).Height
        ' Heights of 900000 or more are reported as "". Smaller heights convert like widths, e.g.
        ' 28.35 pt gives "1.00cm". IIf evaluates both branches, so Format runs even when "" is
        ' chosen.
        Return CStr(IIf(dt < 900000, Format(dt / 28.35, "0.00") & "cm", ""))
L0:
        Return ""
    End Function

#Region "對齊方向"
    ''' <summary>
    ''' The row and col values pick the mode. Both positive reads one cell's paragraph alignment
    ''' through NameAlignment. A positive row with col 0 compares every column of that row with
    ''' column 1, and row 0 with a positive col compares every row of that column with row 1. Any
    ''' other combination returns "". The recursive calls always pass two positive indexes, so the
    ''' recursion is one level deep.
    ''' </summary>
    Public Function getTableCellAlignment(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Dim RTv As Integer
        ' CTv starts at 2 because index 1 supplies the reference value cText. RTv is overwritten
        ' with the column or row count before it is used.
        Dim CTv As Integer = 2
        RTv = 0
        Dim cText As String
        If row > 0 And col > 0 Then '显示名称
            Return NameAlignment(oDocument.Tables(p).Cell(row, col).Range.ParagraphFormat.Alignment)
        End If
        If row > 0 And col = 0 Then
            RTv = getTableColumnsCount(p)
            cText = Me.getTableCellAlignment(p, row, 1)
            ' Example: in a row of 4 columns, columns 2, 3 and 4 are compared with column 1, and
            ' the loop stops with "列排列不一致" at the first difference. A one-column row skips the
            ' loop and returns column 1's label.
            Do Until CTv > RTv
                If cText <> Me.getTableCellAlignment(p, row, CTv) Then Return "列排列不一致"
                CTv += 1
            Loop
            Return cText
        End If
        If row = 0 And col > 0 Then
            RTv = getTableRowsCount(p)
            cText = Me.getTableCellAlignment(p, 1, col)
            Do Until CTv > RTv
                If cText <> Me.getTableCellAlignment(p, CTv, col) Then Return "欄排列不一致"
                CTv += 1
            Loop
            Return cText
        End If
        Return ""
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Range form: every cell in rows row1..row2 and columns col1..col2 must share one paragraph
    ''' alignment, and that label is returned. Otherwise the result is "排列不符". Zero acts as a
    ''' wildcard: row1 = row2 = 0 covers all rows, and row1 &gt; 0 with row2 = 0 covers only row1;
    ''' columns work the same way.
    ''' </summary>
    Public Function getTableCellAlignment(ByVal p As Integer, _
                                          ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "排列不符"
        If p > getTableCount() Then Return ""   '無表單 
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        ' Only the starting indexes are checked against the table size. An end index beyond the
        ' table makes the single-cell call end in its handler and return "", which the loop turns
        ' into "排列不符".
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "排列不符"
        ' Cells are walked column by column, top to bottom within each column. The first value
        ' becomes the reference, and an empty or different value stops the walk with the mismatch
        ' text.
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellAlignment(p, i, j)
                If TempValue = "" Then Return "排列不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue Then '兩Ａ、Ｂ列排列不一致
                    Return "排列不符"
                End If
            Next i
            j += 1
        Loop
        ' After a full pass every cell equalled RetValue, so the last TempValue is the shared
        ' label. If col2 is below col1, or row2 below row1, no cell is read and the initial "排列不符"
        ' is returned.
        Return TempValue
L2:
        Return aRet
    End Function
    ''' <summary>
    ''' Checks that every cell of table p except (row1, col1) shares one paragraph alignment,
    ''' scanning all rows and columns. Passing 0 for either index excludes no cell, since no cell
    ''' has index 0.
    ''' </summary>
    Public Function getTableCellAlignmentOneException(ByVal p As Integer, _
        ByVal row1 As Long, ByVal col1 As Long) As String
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Dim j As Integer = 1 '**列的某一列
        Dim i As Integer = 1 '*行的某一行
        Dim RetValue As String = ""
        Dim TempValue As String = ""
        If p > getTableCount() Then Return ""   '無表單 
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        Do While j <= RangeColValue '**列的某一列
            i = 1
            Do While i <= RangeRowsValue '*行的某一行
                ' Or makes the test true for every cell except the exact pair. With row1 = 1 and
                ' col1 = 1, cells (1, 2) and (2, 1) are still checked.
                If i <> row1 Or j <> col1 Then '對齊方向
                    TempValue = Me.getTableCellAlignment(p, i, j)
                    ' Empty results seen before the first non-empty one just replace RetValue and
                    ' are skipped. After that, an empty result counts as different and returns
                    ' "排列不符".
                    If RetValue = "" Then
                        RetValue = TempValue
                    ElseIf RetValue <> TempValue Then '兩Ａ、Ｂ列排列不一致
                        Return "排列不符"
                    End If
                End If
                i += 1
            Loop
            j += 1
        Loop
        '**************** End
        Return TempValue
L0:
        Return ""
    End Function

#End Region
#Region "直向排列"
    Public Function getTableCellVerticalAlignment(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        ' Single-cell form that names the cell's VerticalAlignment through NameAlignVertical, or
        ' returns "" on error.
        If p > oDocument.Tables.Count Then Return ""
        On Error GoTo L0
        Return NameAlignVertical(oDocument.Tables(p).Cell(row, col).VerticalAlignment)
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Applies the same zero-wildcard normalisation, start-index check and column-by-column walk as
    ''' the alignment range overload, returning the shared vertical-alignment label or "排列不符".
    ''' </summary>
    Public Function getTableCellVerticalAlignment(ByVal p As Integer, ByVal row1 As Long, ByVal col1 As Long, _
                                                  ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1
        Dim j As Integer = col1
        Dim RetValue As String = ""
        Dim TempValue As String = "排列不符"
        If p > getTableCount() Then Return ""   '無表單 
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "排列不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellVerticalAlignment(p, i, j)
                If TempValue = "" Then Return "排列不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue Then '兩Ａ、Ｂ列排列不一致
                    Return "排列不符"
                End If
            Next i
            j += 1
        Loop

        Return TempValue
L2:
        Return aRet
    End Function
#End Region
#Region "字型設定"
    '設定字體
    Public Function getTableCellFontName(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        ' Uses the same modes as getTableCellAlignment. Two positive indexes read one cell's
        ' Range.Font.Name. A zero col compares the whole row with column 1 ("列字型不一致"), and a zero
        ' row compares the whole column with row 1 ("欄字型不一致").
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Dim RTv As Integer
        Dim CTv As Integer = 2
        RTv = 0
        If row > 0 And col > 0 Then '显示名称
            ' Word gives an empty Font.Name for a range that mixes fonts, so such a cell yields ""
            ' here and is rejected by the range overload's empty check.
            Return oDocument.Tables(p).Cell(row, col).Range.Font.Name
        End If
        If row > 0 And col = 0 Then '列字形不同
            Dim cText As String
            RTv = getTableColumnsCount(p)
            cText = Me.getTableCellFontName(p, row, 1)
            Do Until CTv > RTv
                If cText <> Me.getTableCellFontName(p, row, CTv) Then Return "列字型不一致"
                CTv += 1
            Loop
            Return cText
        End If
        If row = 0 And col > 0 Then
            Dim cText As String
            RTv = getTableRowsCount(p)
            cText = Me.getTableCellFontName(p, 1, col)
            Do Until CTv > RTv
                If cText <> Me.getTableCellFontName(p, CTv, col) Then Return "欄字型不一致"
                CTv += 1
            Loop
            Return cText
        End If
        Return ""
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Returns the font name shared by the selected cells. An out-of-range start index, an empty
    ''' cell name or two different names all give "字型不符".
    ''' </summary>
    Public Function getTableCellFontName(ByVal p As Integer, _
        ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "字型不符"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "字型不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellFontName(p, i, j)
                If TempValue = "" Then Return "字型不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue And RetValue <> "" Then '兩Ａ、Ｂ列排列不一致
                    Return "字型不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
    ''' <summary>
    ''' Bold is compared with 0, so any non-zero value, not only -1, reaches NameFontBold as True;
    ''' only 0 gives False.
    ''' </summary>
    Public Function getTableCellFontBold(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        '    台灣表格標題文字的標準是'         粗體
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Return NameFontBold(oDocument.Tables(p).Cell(row, col).Range.Font.Bold <> 0)
L0:
        Return ""
    End Function
    ''' <summary>
    ''' When p exceeds getTableCount, this returns the text "無表單" rather than "". Callers can
    ''' therefore receive a message either for a missing table or for a mismatch ("字體加粗不符").
    ''' </summary>
    Public Function getTableCellFontBold(ByVal p As Integer, _
        ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        '    台灣表格標題文字的標準是'         粗體
        '0： Word中的定義是 未設定粗體(wdFalse)
        '-1： Word中的定義是 是,寬闊(wdTrue)
        '9999998：Word中的定義是 不包括粗體（wdToggle)
        On Error GoTo L2
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "字體加粗不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "字體加粗不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellFontBold(p, i, j)
                If TempValue = "" Then Return "字體加粗不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue And RetValue <> "" Then '兩Ａ、Ｂ列排列不一致
                    Return "字體加粗不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
    '字號大小
    Public Function getTableCellFontSize(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        ' Uses the same modes as the font-name getter. The single-cell branch returns the Single
        ' Font.Size converted implicitly to String, e.g. 12 gives "12".
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Dim RTv As Integer
        Dim CTv As Integer = 2
        RTv = 0
        If row > 0 And col > 0 Then '列尺寸不同
            Return oDocument.Tables(p).Cell(row, col).Range.Font.Size
        End If
        If row > 0 And col = 0 Then '列字形不同
            Dim cText As String
            RTv = getTableColumnsCount(p)
            cText = Me.getTableCellFontSize(p, row, 1)
            Do Until CTv > RTv
                If cText <> Me.getTableCellFontSize(p, row, CTv) Then Return "列字型大小不一致"
                CTv += 1
            Loop
            Return cText
        End If
        If row = 0 And col > 0 Then
            Dim cText As String
            RTv = getTableRowsCount(p)
            cText = Me.getTableCellFontSize(p, 1, col)
            Do Until CTv > RTv
                If cText <> Me.getTableCellFontSize(p, CTv, col) Then Return "欄字型大小不一致"
                CTv += 1
            Loop
            ' Only this column branch appends "pt". A column of 12-point cells gives "12pt", while
            ' a row of them, or a single cell, gives "12".
            Return cText & "pt"
        End If
        Return ""
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Compares the bare size strings from the single-cell overload. For example, sizes 12, 12 and
    ''' 14 stop at the third cell with "字體大小不符", while an all-12 range returns "12".
    ''' </summary>
    Public Function getTableCellFontSize(ByVal p As Integer, _
                                         ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "字體大小不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "字體大小不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellFontSize(p, i, j)
                If TempValue = "" Then Return "字體大小不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue And RetValue <> "" Then '兩Ａ、Ｂ列排列不一致
                    Return "字體大小不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
#End Region
#Region "顏色"
    ''' <summary>
    ''' Names the cell's Font.Color value through NameColor, or falls to L0 on error.
    ''' </summary>
    Public Function getTableCellFontColor(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        '0 BLACK 黑色
        '6 YELLOW 黃色
        ' 15 GRAY - 25% 灰色－ 25% 
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Return NameColor(oDocument.Tables(p).Cell(row, col).Range.Font.Color)
L0:
        Dim aRet As String
        Return aRet
    End Function
    ''' <summary>
    ''' Uses the same wildcard and walk as the other range overloads. The comparison is on
    ''' NameColor's labels, so two colour values that map to the same label count as equal.
    ''' </summary>
    Public Function getTableCellFontColor(ByVal p As Integer, _
                                          ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "顏色不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "顏色不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellFontColor(p, i, j)
                If TempValue = "" Then Return "顏色不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue Then   '兩Ａ、Ｂ列排列不一致
                    Return "顏色不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
    '最底下的引數 (wdColorAutomatic ) 的值是未設定，會傳回顏色設定
    Public Function getTableCellBackgroundPatternColor(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        '0 BLACK
        '6 YELLOW
        ' 15 GRAY - 25% 
        On Error GoTo L0
        ' Reads Shading.BackgroundPatternColorIndex, a colour index rather than the colour value
        ' read for fonts, and names it with NameColorIndex. A zero col or zero row compares a
        ' whole row or column against its first cell.
        If p > oDocument.Tables.Count Then Return ""
        Dim RTv As Integer
        Dim CTv As Integer = 2
        RTv = 0
        If row > 0 And col > 0 Then '列尺寸不同
            Return NameColorIndex(oDocument.Tables(p).Cell(row, col).Shading.BackgroundPatternColorIndex)
        End If
        If row > 0 And col = 0 Then '列字形不同
            Dim cText As String
            RTv = getTableColumnsCount(p)
            cText = Me.getTableCellBackgroundPatternColor(p, row, 1)
            Do Until CTv > RTv
                If cText <> Me.getTableCellBackgroundPatternColor(p, row, CTv) Then Return "列網底顏色不一致"
                CTv += 1
            Loop
            Return cText
        End If
        If row = 0 And col > 0 Then
            Dim cText As String
            RTv = getTableRowsCount(p)
            cText = Me.getTableCellBackgroundPatternColor(p, 1, col)
            Do Until CTv > RTv
                If cText <> Me.getTableCellBackgroundPatternColor(p, CTv, col) Then Return "欄網底顏色不一致"
                CTv += 1
            Loop
            Return cText
        End If
        Return ""
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Range overload for background colour. It returns the shared NameColorIndex label, "無表單" when
    ''' p exceeds getTableCount, or "顏色不符" on an empty or differing cell.
    ''' </summary>
    Public Function getTableCellBackgroundPatternColor(ByVal p As Integer, _
        ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        If p > oDocument.Tables.Count Then Return ""
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "顏色不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "顏色不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellBackgroundPatternColor(p, i, j)
                If TempValue = "" Then Return "顏色不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue Then   '兩Ａ、Ｂ列排列不一致
                    Return "顏色不符"
                End If

            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
    'Word在 0.0% 到 100.0% 的範圍內，以 0.5% 為一級來量測網底。
    Public Function getTableCellShadingTexture(ByVal p As Long, ByVal row As Long, ByVal col As Long) As String
        ' Word's texture values count tenths of a percent, so dividing by 1000 gives a fraction
        ' that the "%" format multiplies by 100. Example: 125 gives 0.125 and "12.5%". The
        ' two-digit pattern turns 50 into "05.0%", and 1000 becomes "100.0%".
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Return Format(CInt(oDocument.Tables(p).Cell(row, col).Shading.Texture) / 1000, "00.0%").ToString
L0:
        Return ""
    End Function
    ''' <summary>
    ''' This range overload differs from the others. An out-of-range start returns "欄列位不符", empty
    ''' cell results are not rejected outright, and any error returns "".
    ''' </summary>
    Public Function getTableCellShadingTexture(ByVal p As Long, _
        ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        Dim j As Integer = col1  '起始列
        Dim i As Integer = row1  '起始行
        Dim RetValue As String = ""
        Dim TempValue As String = "表單內網格不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "欄列位不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellShadingTexture(p, i, j)
                ' RetValue is tested only for emptiness, so leading empty results keep being
                ' replaced. A later empty result after a non-empty one counts as a mismatch.
                If RetValue = "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue Then   '兩Ａ、Ｂ列排列不一致
                    Return "表單內網格不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:  '例外處理
        Return ""
    End Function
#End Region
#Region "書寫方向"
    ''' <summary>
    ''' Names the text orientation of the cell's range through nameTextOrientation, or returns "" on
    ''' error.
    ''' </summary>
    Public Function getTableCellOrientation(ByVal p As Integer, ByVal row As Long, ByVal col As Long) As String
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Return nameTextOrientation(oDocument.Tables(p).Cell(row, col).Range.Orientation)
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Range overload for writing direction. It returns the shared label, "無表單" for a missing
    ''' table, or "書寫方向不符" for a bad start index, an empty cell or a difference.
    ''' </summary>
    Public Function getTableCellOrientation(ByVal p As Integer, _
                                            ByVal row1 As Long, ByVal col1 As Long, ByVal row2 As Long, ByVal col2 As Long) As String
        On Error GoTo L2
        Dim aRet As String
        Dim i As Integer = row1  '起始行
        Dim j As Integer = col1  '起始列
        Dim RetValue As String = ""
        Dim TempValue As String = "書寫方向不符"
        If p > getTableCount() Then Return "無表單"
        Dim RangeColValue, RangeRowsValue As Long
        RangeColValue = getTableColumnsCount(p)
        RangeRowsValue = getTableRowsCount(p)
        '********* Start
        If row1 = 0 And row2 = 0 Then '全行，與全列
            row1 = 1
            row2 = RangeRowsValue
        ElseIf row1 > 0 And row2 = 0 Then '**列的某一列,*行的某一行
            row2 = row1
        End If
        If col1 = 0 And col2 = 0 Then '全行，與全列
            col1 = 1
            col2 = RangeColValue
        ElseIf col1 > 0 And col2 = 0 Then '**列的某一列,*行的某一行
            col2 = col1
        End If
        '**************** End
        j = col1  '起始列
        If (col1 > RangeColValue) Or (row1 > RangeRowsValue) Then Return "書寫方向不符"
        Do While j <= col2 '**列的某一列
            For i = row1 To row2
                TempValue = Me.getTableCellOrientation(p, i, j)
                If TempValue = "" Then Return "書寫方向不符"
                If RetValue = "" And TempValue <> "" Then
                    RetValue = TempValue
                ElseIf RetValue <> TempValue And RetValue <> "" Then '兩Ａ、Ｂ列排列不一致
                    Return "書寫方向不符"
                End If
            Next i
            j += 1
        Loop
        Return TempValue
L2:
        Return aRet
    End Function
#End Region
#Region "Cell框線設定"
    '表格樣式 選定範圍設定外框 
    'BordersIndex 為 1 至 8，分別對應儲存格的各條框線
    Public Function getTableCellBordersLineStyle(ByVal p As Integer, ByVal trow As Integer, ByVal tcol As Integer, ByVal BordersIndex As Integer) As String
        ' Maps the caller's 1..8 numbering onto Word's WdBorderType constants and names that
        ' border's LineStyle through NameLineStyle; e.g. BordersIndex 2 reads the bottom border.
        ' An index outside 1..8 matches no Case and leaves aIdx at 0, which is passed to Borders
        ' unchanged.
        Dim aIdx As Integer
        On Error GoTo L0
        If p > oDocument.Tables.Count Then Return ""
        Select Case BordersIndex
            Case 1 : aIdx = Word.WdBorderType.wdBorderLeft     '-2 表格的左側儲存格框線
            Case 2 : aIdx = Word.WdBorderType.wdBorderBottom   '-3 指定底部的資料表儲存格框線
            Case 3 : aIdx = Word.WdBorderType.wdBorderTop      '-1 指定頂端表格儲存格的邊界線
            Case 4 : aIdx = Word.WdBorderType.wdBorderRight    '-4 指定右側的資料表儲存格框線
            Case 5 : aIdx = Word.WdBorderType.wdBorderHorizontal '-5 從左至右的水平框線
            Case 6 : aIdx = Word.WdBorderType.wdBorderVertical '-6 縱向框線
            Case 7 : aIdx = Word.WdBorderType.wdBorderDiagonalDown '-7 指定對角線邊框從左上角到右下角
            Case 8 : aIdx = Word.WdBorderType.wdBorderDiagonalUp '-8 指定對角線從左下角到右上角
        End Select
        Return Me.NameLineStyle(CInt(oDocument.Tables(p).Cell(trow, tcol).Borders(aIdx).LineStyle))
L0:
        Dim aRet As String
        Return aRet
    End Function
#End Region
#End Region
End Class
