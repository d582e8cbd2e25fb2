Imports vbFennoNor

''' <summary>
''' Excel items graded by Judge_ExcelArticle through clsExcelLib on the Excel stand-in: a candidate's
''' file (data/excel/cand.xls) against the standard answer (data/excel/std.xls). Sheets: 1 成績表,
''' 2 成績圖表 (chart), 3 圖表2 (chart), 4 樞紐分析 (pivot table).
''' </summary>
Public Class ExcelTests
    Implements IDisposable

    ''' <summary>
    ''' Both workbooks are opened as each test instance is built, and Dispose quits them. xUnit
    ''' makes a new instance for every fact, so each test gets its own pair. Judge always passes
    ''' cand first and std second.
    ''' </summary>
    Private ReadOnly cand As clsExcelLib = OpenBook("cand.xls")
    Private ReadOnly std As clsExcelLib = OpenBook("std.xls")

    ''' <summary>
    ''' The path is resolved under data/excel beside the test assembly's base directory, so both
    ''' workbooks must sit in the output folder. A missing file surfaces as an exception while the
    ''' fields initialize.
    ''' </summary>
    Private Shared Function OpenBook(ByVal name As String) As clsExcelLib
        Dim book As New clsExcelLib(False)
        book.OpenFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "excel", name), True, False)
        Return book
    End Function

    ''' <summary>
    ''' xUnit calls this after each fact because the class implements IDisposable, so the two
    ''' workbooks opened by the field initializers are released per test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        cand.Quit()
        std.Quit()
    End Sub

    ''' <summary>Grades one item, the candidate's file first, and gives "flag|Anstest|Anstest2".</summary>
    Private Function Judge(ByVal item As String) As String
        ' articleID|sheet|PartEnd|row1|col1|row2|col2|findText2
        Dim p() As String = item.Split("|"c)
        ' The fields map by position: p(0) is the article ID, p(1) PartStart, p(2) PartEnd,
        ' p(3)..p(6) row1, col1, row2, col2, and p(7) findText2. An item with fewer than eight
        ' fields fails at p(7), and a non-numeric field fails in CInt. For example,
        ' "150|1|0|1|2|0|0|" gives article 150, sheet 1, row1 1, col1 2 and an empty findText2.
        Dim wg As New ownWordGrade
        wg.PartStart = CInt(p(1)) : wg.PartEnd = CInt(p(2))
        wg.row1 = CInt(p(3)) : wg.col1 = CInt(p(4)) : wg.row2 = CInt(p(5)) : wg.col2 = CInt(p(6))
        wg.findText2 = p(7)
        ' The three result parts are joined with "|", so an empty part leaves adjacent pipes, as
        ' in the expected "False||0".
        Dim ans As ownWordAns = Judge_ExcelArticle(CLng(p(0)), cand, std, wg)
        Return ans.AnsFlag & "|" & ans.Anstest & "|" & ans.Anstest2
    End Function

    <Fact>
    Public Sub GradesItemsOfEveryKindFromTheFiles()
        ' Each row pairs an item string with its expected "flag|Anstest|Anstest2". A trailing "|"
        ' leaves findText2 empty, and item 288 expects an empty Anstest2, so its expected string
        ' ends in "|".
        Dim items(,) As String = {
            {"138|1|0|0|0|0|0|", "True|A4|A4"},
            {"139|1|0|0|0|0|0|", "False|直向|橫向"},
            {"140|1|0|0|0|0|0|", "False|1.90cm|2.54cm"},
            {"221|1|0|0|0|0|0|", "True|成績第 &P 頁|成績第 &P 頁"},
            {"274|1|0|0|0|0|0|", "True|12|12"},
            {"287|1|0|0|0|0|0|", "True|$1:$1|$1:$1"},
            {"147|1|0|3|2|0|0|", "False|75|70"},
            {"148|1|0|3|4|0|0|", "False|=B3+C3|=SUM(B3:C3)"},
            {"204|1|0|1|1|2|4|", "True|=SUM(B2:C2)|=SUM(B2:C2)"},
            {"292|1|0|2|4|3|4|", "False|=B3+C3|=SUM(B3:C3)"},
            {"292|1|0|3|4|3|5|", "False|=B3+C3|=SUM(B3:C3)"},
            {"292|1|0|2|5|0|0|", "True|=AVERAGE(B2,C2)|=AVERAGE(B2,C2)"},
            {"149|1|0|1|1|1|4|", "True|標楷體|標楷體"},
            {"150|1|0|1|1|1|4|", "False|12pt|14pt"},
            {"152|1|0|1|1|1|4|", "True|紅色|紅色"},
            {"154|1|0|1|1|1|4|", "True|粗體|粗體"},
            {"155|1|0|1|1|1|4|", "True|置中|置中"},
            {"211|1|0|2|4|3|4|", "True|#,##0_);(#,##0)|#,##0_);(#,##0)"},
            {"270|1|0|2|3|3|3|", "False|0.00|#,##0"},
            {"269|1|0|0|2|0|4|", "True|10|10"},
            {"279|1|0|1|0|1|0|", "False|15|20"},
            {"280|1|0|1|1|1|4|", "True|黃色|黃色"},
            {"157|1|0|1|1|3|4|", "True|樣式實線|樣式實線"},
            {"158|1|0|1|1|3|4|", "False|寬度2pt|寬度4pt"},
            {"213|1|0|1|1|3|4|", "True|點線2pt紅色|點線2pt紅色"},
            {"223|1|0|1|1|3|4|", "False|實線2pt自動|實線4pt自動"},
            {"288|1|0|1|0|3|0|", "False|表單分頁不符|"},
            {"146|4|0|0|0|0|0|", "True|樞紐分析|樞紐分析"},
            {"272|0|0|0|0|0|0|", "True|樞紐分析|樞紐分析"},
            {"164|2|0|0|0|0|0|", "False|圖表不「立體群組直條圖」|立體群組直條圖"},
            {"165|2|0|0|0|0|0|", "True|成績圖|成績圖"},
            {"174|2|0|0|0|0|0|", "True|姓名|姓名"},
            {"179|2|0|0|0|0|0|", "True|分數|分數"},
            {"178|2|0|0|0|0|0|", "True|橫式|橫式"},
            {"185|2|0|0|0|0|0|", "False|1.4|1"},
            {"186|2|0|0|0|0|0|", "False|120|100"},
            {"188|2|0|0|0|0|0|", "True|5|5"},
            {"196|2|0|0|0|0|0|", "False|4000000000|3000000000"},
            {"189|2|0|0|0|0|0|", "True|總分|總分"},
            {"200|2|1|0|0|0|0|", "True|=SERIES(成績表!$B$1,成績表!$A$2:$A$3,成績表!$B$2:$B$3,1)|=SERIES(成績表!$B$1,成績表!$A$2:$A$3,成績表!$B$2:$B$3,1)"},
            {"201|2|2|0|0|0|0|", "False|隱藏數值|顯示數值"},
            {"216|2|0|0|0|0|0|", "True|顯示圖例|顯示圖例"},
            {"225|2|0|0|0|0|0|", "True|有主軸水平格線|有主軸水平格線"},
            {"284|2|0|0|0|0|0|", "True|10pt|10pt"},
            {"289|2|0|0|0|0|0|", "True|msoFillGradient顯示|msoFillGradient顯示"},
            {"202|4|0|3|1|0|0|", "True|列的欄位項目是姓名|列的欄位項目是姓名"},
            {"203|4|0|0|0|0|0|", "True|成績表!R1C1:R3C4|成績表!R1C1:R3C4"},
            {"276|4|0|1|1|4|2|", "False||0"},
            {"281|4|0|3|2|0|0|", "True|xlNoAdditionalCalculationxlSum資料的欄位項目是加總 - 國文|xlNoAdditionalCalculationxlSum資料的欄位項目是加總 - 國文"}}
        ' Both sides carry the item string, so a failing assertion names the item whose grading
        ' differed. The loop stops at the first mismatch because Assert.Equal throws.
        For i As Integer = 0 To items.GetUpperBound(0)
            Assert.Equal(items(i, 0) & " => " & items(i, 1), items(i, 0) & " => " & Judge(items(i, 0)))
        Next
    End Sub

    <Fact>
    Public Sub ReadsOneCellAsARectangleAndWalksAreaLists()
        ' row1, col1 alone stand for the one-cell rectangle B1:B1.
        Assert.Equal("False|12pt|14pt", Judge("150|1|0|1|2|0|0|"))
        ' Cell by cell over every listed rectangle; the first cell that differs is reported.
        Assert.Equal("True|170|170", Judge("273|1|0|0|0|0|0|1,1~2,4"))
        ' Once the listed areas disagree, the report holds a cell address with the candidate's
        ' value and leaves Anstest2 empty.
        Assert.Equal("False|B3:75|", Judge("273|1|0|0|0|0|0|1,1~2,4=3,1~3,3"))
        Assert.Equal("False|D3:=B3+C3|", Judge("267|1|0|0|0|0|0|2,1~2,4=3,4~3,4"))
        ' Whole rectangles: B2:B3 and D2:D3 agree, B2:C3 mixes two formats.
        Assert.Equal("True|#,##0_);(#,##0)|#,##0_);(#,##0)", Judge("268|1|0|0|0|0|0|2,2~3,2=2,4~3,4"))
        ' A single rectangle that mixes formats reports its first cell's address with nothing
        ' after the colon.
        Assert.Equal("False|B2:|", Judge("268|1|0|0|0|0|0|2,2~3,3"))
    End Sub

    <Fact>
    Public Sub AcceptsCenterAcrossSelectionAndCloseTitleSizes()
        ' Unmerged 跨欄置中 stands for merged 置中; unmerged 置中 does not.
        Assert.Equal("True|存儲格合併置中|存儲格合併置中", Judge("205|1|0|5|1|5|4|"))
        Assert.Equal("False|存儲格未合併置中|存儲格合併置中", Judge("205|1|0|6|1|6|4|"))
        ' Title sizes within 3% of the standard pass: 18.5pt for 18pt, not 12.5pt for 12pt.
        Assert.Equal("True|18pt|18pt", Judge("167|2|0|0|0|0|0|"))
        ' Sheet 3 is 圖表2. Here 0.5pt over 12pt is about 4.2%, past the 3% bound, while 0.5pt over
        ' 18pt is about 2.8%, inside it.
        Assert.Equal("False|12.5pt|12pt", Judge("167|3|0|0|0|0|0|"))
    End Sub

    <Fact>
    Public Sub SaveAfterTheTimeIsOutStopsPromptingAtTheCap()
        ' The answer's folder is gone, so saving fails; a tenth prompt would be a stuck window.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "excel-" & Guid.NewGuid().ToString("N"))
        ' A uniquely named temporary folder holds a copy of std.xls. The folder is deleted once
        ' the copy is open, so the later save has nowhere to write.
        IO.Directory.CreateDirectory(dir)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "excel", "std.xls"), IO.Path.Combine(dir, "a.xls"))
        Dim book As New clsExcelLib(False)
        book.OpenFile(IO.Path.Combine(dir, "a.xls"), False, False)
        IO.Directory.Delete(dir, True)
        Dim prompts As Integer = 0
        ' Ui.Run starts the save under its timer with nine steps, each clicking OK on one
        ' frmMsgDialog. Save must then throw, and Run asserts that all nine steps acted. A tenth
        ' dialog would never be answered, so Run's 40-second deadline would end the process.
        Ui.Run(Sub() Assert.ThrowsAny(Of Exception)(Sub() book.Save(True)),
               Enumerable.Range(1, 9).Select(Function(i) OnForm(Of frmMsgDialog)(Sub(d)
                                                                                     prompts += 1
                                                                                     d.OK_Button.PerformClick()
                                                                                 End Sub)).ToArray())
        ' prompts counts clicks, so nine means every step found its own dialog.
        Assert.Equal(9, prompts)
    End Sub
End Class
