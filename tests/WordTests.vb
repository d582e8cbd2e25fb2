Imports System.Xml.Linq
Imports vbFennoNor
Imports vbFennoNor.modExamType

''' <summary>
''' Grading of Word items: Judge_WordArticle reads a candidate's file and the standard answer through
''' clsWordLib on the Word stand-in. tests/data/word/std.doc is the standard answer and cand.doc a
''' candidate's file that differs from it in some items; other variants are made from std.doc here.
''' </summary>
Public Class WordTests
    Private Shared ReadOnly DataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "word")

    Private Shared Function Open(ByVal fileName As String) As clsWordLib
        Dim cw As New clsWordLib(False)
        cw.OpenFile(If(Path.IsPathRooted(fileName), fileName, Path.Combine(DataDir, fileName)))
        Return cw
    End Function

    ''' <summary>A copy of std.doc changed by edit, in a temporary file.</summary>
    Private Shared Function Changed(ByVal edit As Action(Of XElement)) As String
        Dim doc As XDocument = XDocument.Load(Path.Combine(DataDir, "std.doc"))
        edit(doc.Root)
        Dim p As String = Path.Combine(Path.GetTempPath(), "word-" & Guid.NewGuid().ToString("N") & ".doc")
        doc.Save(p)
        Return p
    End Function

    Private Shared Function Item(ByVal partStart As Integer, ByVal partEnd As Integer, Optional ByVal row1 As Integer = 0, Optional ByVal col1 As Integer = 0,
                                 Optional ByVal row2 As Integer = 0, Optional ByVal col2 As Integer = 0,
                                 Optional ByVal findText As String = "", Optional ByVal findText2 As String = "") As ownWordGrade
        Dim wg As New ownWordGrade()
        wg.PartStart = partStart : wg.PartEnd = partEnd
        wg.row1 = row1 : wg.col1 = col1 : wg.row2 = row2 : wg.col2 = col2
        wg.findText = findText : wg.findText2 = findText2
        Return wg
    End Function

    Private Shared Function Shape(ByVal name As String) As ownWordGrade
        Return Item(0, 0, findText:=name)
    End Function

    <Fact>
    Public Sub GradesACandidateFileAgainstTheStandardAnswer()
        Dim cw As clsWordLib = Open("cand.doc")
        Dim cw2 As clsWordLib = Open("std.doc")
        ' articleID, item, shape looked up by name, expected AnsFlag, expected Anstest, expected Anstest2
        Dim cases As Object()() = {
            New Object() {1, Item(0, 0), False, True, "A4", "A4"},
            New Object() {2, Item(0, 0), False, False, "上邊界:352733.70cm下邊界:2.54cm", "上邊界:2.54cm下邊界:2.54cm"},
            New Object() {3, Item(0, 0), False, True, "左邊界:3.17cm右邊界:3.17cm", "左邊界:3.17cm右邊界:3.17cm"},
            New Object() {7, Item(0, 0), False, True, "直式", "直式"},
            New Object() {9, Item(2, 2), False, True, "縮排0.85cm", "縮排0.85cm"},
            New Object() {10, Item(2, 2), False, True, "左縮1.00cm", "左縮1.00cm"},
            New Object() {14, Item(2, 2), False, True, "固定行高20pt", "固定行高20pt"},
            New Object() {16, Item(1, 1), False, False, "靠左", "置中"},
            New Object() {17, Item(1, 1), False, True, "加粗", "加粗"},
            New Object() {18, Item(1, 1), False, False, "16", "18"},
            New Object() {20, Item(1, 1), False, True, "紅色", "紅色"},
            New Object() {24, Item(1, 1), False, True, "標楷體", "標楷體"},
            New Object() {25, Item(3, 3), False, True, "Arial", "Arial"},
            New Object() {131, Item(2, 2), False, True, "25%", "25%"},
            New Object() {133, Item(2, 2), False, True, "黃色", "黃色"},
            New Object() {146, Item(3, 0), False, True, "閃光文字", "閃光文字"},
            New Object() {111, Item(2, 0), False, True, "繞邊2", "繞邊2"},
            New Object() {123, Item(2, 2), False, True, "2.50cm", "2.50cm"},
            New Object() {141, Item(3, 3), False, True, "點1", "點1"},
            New Object() {269, Item(2, 0, findText2:="Office"), False, True, "藍色", "藍色"},
            New Object() {271, Item(2, 0, findText2:="Office"), False, True, "藍色斜體", "藍色斜體"},
            New Object() {117, Item(0, 0, findText2:="Word"), False, False, "紅色", "自動"},
            New Object() {119, Item(0, 0, findText2:="Word"), False, False, "正常", "加粗"},
            New Object() {291, Item(2, 2, findText:="舊字", findText2:="練習"), False, True, "1筆", "1筆"},
            New Object() {37, Item(1, 0), False, False, "1欄有分欄線", "2欄有分欄線"},
            New Object() {40, Item(1, 0), False, True, "0.75cm", "0.75cm"},
            New Object() {152, Item(0, 0), False, True, "20pt", "20pt"},
            New Object() {266, Item(2, 0), False, True, "接續本頁", "接續本頁"},
            New Object() {142, Item(0, 0), False, False, "電腦應用", "電腦軟體應用"},
            New Object() {143, Item(0, 0), False, True, "標楷體10", "標楷體10"},
            New Object() {281, Item(0, 0), False, True, "2", "2"},
            New Object() {318, Item(2, 0), False, True, "第二頁從這裡開始。", "第二頁從這裡開始。"},
            New Object() {69, Item(1, 0), False, True, "表單：2列2欄", "表單：2列2欄"},
            New Object() {70, Item(1, 0), False, True, "置中置中", "置中置中"},
            New Object() {81, Item(1, 0, 2, 1), False, False, "李小華", "王小明"},
            New Object() {86, Item(1, 0, 1, 1, 1, 2), False, True, "黃色", "黃色"},
            New Object() {92, Item(1, 0, 0, 1, 0, 2), False, True, "第1欄3.00cm第2欄4.00cm", "第1欄3.00cm第2欄4.00cm"},
            New Object() {257, Item(1, 0), False, True, "單線0.5pt紅色", "單線0.5pt紅色"},
            New Object() {101, Item(0, 0), False, True, "1wdFormLetters", "1wdFormLetters"},
            New Object() {33, Shape("Picture 2"), True, True, "msoPicture", "msoPicture"},
            New Object() {44, Shape("Text Box 1"), True, False, "圖比例不符", "5.00cm2.00cm"},
            New Object() {45, Shape("Picture 2"), True, False, "黑白", "灰階"},
            New Object() {46, Shape("Picture 2"), True, True, "上及下", "上及下"},
            New Object() {50, Shape("Text Box 1"), True, True, "Box text" & vbCr, "Box text" & vbCr},
            New Object() {57, Shape("WordArt 3"), True, False, "標楷體", "華康少女文字W5"},
            New Object() {60, Shape("Text Box 1"), True, True, "黃色", "黃色"},
            New Object() {63, Shape("Text Box 1"), True, True, "msoLineDash", "msoLineDash"},
            New Object() {276, Shape("Picture 2"), True, True, "置中", "置中"}}
        For Each c As Object() In cases
            Dim ans As ownWordAns = modExamFun.Judge_WordArticle(CInt(c(0)), cw, cw2, CType(c(1), ownWordGrade), CBool(c(2)))
            Assert.True(CStr(c(4)) = ans.Anstest AndAlso CStr(c(5)) = ans.Anstest2 AndAlso CBool(c(3)) = ans.AnsFlag,
                        "articleID " & c(0) & ": " & ans.AnsFlag & " [" & ans.Anstest & "] [" & ans.Anstest2 & "]")
        Next
    End Sub

    <Fact>
    Public Sub RangesOverDifferingParagraphsGiveWdUndefined()
        Dim cw As clsWordLib = Open("std.doc")
        Assert.Equal(18.0F, cw.getParagraphsFontSize(1, 1))
        Assert.Equal(9999999.0F, cw.getParagraphsFontSize(1, 2))
        Assert.Equal("", cw.getParagraphsFontNameAscii(2, 3))
        Assert.Equal("置中", cw.getParagraphsAlignment(1, 1))
        Assert.Equal("排列不一致", cw.getParagraphsAlignment(1, 2))
        ' A texture that differs within the paragraph: 9999999 / 1000 formatted as a percentage.
        Assert.Equal("1000000%", cw.getParagraphsFontShadingTexture(2, 2))
        Assert.Equal("左縮352733.65cm", cw.getParagraphFormatLeftIndent(1, 2))
    End Sub

    <Fact>
    Public Sub FindLoopsReadEveryMatchOnceAndEnd()
        ' Paragraphs 9 and 10 (after the table's four): "xq xq 0123456789" in one format, then "zk" underlined once and "zk zk" twice.
        Dim cw As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Add(
            XElement.Parse("<Paragraph><Run Name=""Arial"" Size=""14"" Italic=""-1"" Bold=""-1"" Spacing=""2"" Position=""3"" Underline=""1"">xq xq 0123456789</Run></Paragraph>"),
            XElement.Parse("<Paragraph><Run Underline=""1"" UnderlineColor=""255"">zk</Run><Run Underline=""2"" UnderlineColor=""255"">zk zk</Run></Paragraph>"))))
        Assert.Equal("2pt", cw.GetContentFindAllFontSpacing("", "xq", True))
        Assert.Equal("Arial", cw.GetContentFindAllFontName("", "xq", True))
        Assert.Equal("14", cw.GetContentFindAllFontSize("", "xq", True))
        Assert.Equal("斜體", cw.GetContentFindAllFontItalic("", "xq", True, 0))
        Assert.Equal("斜體", cw.GetContentFindAllFontItalic("", "xq", True, 3))
        Assert.Equal("加粗", cw.GetContentFindAllFontBold("", "xq", 3))
        Assert.Equal("3pt", cw.zz_GetContentFindAllFontPosition("", "xq", True))
        Assert.Equal(cw.NameUnderLine(1), cw.zz_GetContentFindAllUnderLine("", "xq", True))
        Assert.Equal(cw.NameUnderLine(0), cw.zz_GetContentFindAllUnderLine("", "zk", True))
        ' The second "x" of paragraph 9 with ten characters after it; a third one is not there.
        Assert.Equal("xq 01234567", cw.GetParagraphsFindCharAscW(9, 2, AscW("x"c)))
        Assert.Equal("字元不符", cw.GetParagraphsFindCharAscW(9, 3, AscW("x"c)))
        Assert.Equal("12014pt斜體加粗自動", cw.GetParagraphsFindCharAscWSizeColorItalicBold(9, 2, AscW("x"c)))
        ' Formats A, B, B: one change, at the second hit.
        Assert.Equal("3Times New Roman" & cw.NameUnderLine(1) & "12pt自動2Times New Roman" & cw.NameUnderLine(2) & "12pt自動",
                     cw.GetParagraphsFindAllFontProperty("zk"))
        ' With the cursor left in paragraph 2, the underline colour check still reads the later matches.
        cw.GetParagraphsFindFontColor(2, "Office")
        Assert.Equal(cw.NameWdColor(255), cw.zz_GetContentFindAllUnderLineColor("", "zk", True))
    End Sub

    <Fact>
    Public Sub CharacterAndShadingLookupsReadTheirOwnRange()
        Dim cw As clsWordLib = Open("std.doc")
        ' Paragraph 2's "練習" run: texture 100 (10%) on yellow.
        Assert.Equal("10%黃色", cw.zz_GetContentFindFontShading("", "練習", 2))
        ' Paragraph 0 reads from the first paragraph, as its search does.
        Assert.Equal("人" & AscW("人"c), cw.zz_GetContentFindFontCharAscW(0, 1, AscW("人"c)))
        ' The first character of paragraph 1: its code, 18 pt, bold, red.
        Assert.Equal(AscW("人"c) & "18pt加粗紅色", Open("std.doc").zz_GetContentFindFontCharAscWSizeItalicBoldColor(1, 1, AscW("人"c)))
    End Sub

    <Fact>
    Public Sub ToleranceChecksAcceptNearValuesOnly()
        Dim cw2 As clsWordLib = Open("std.doc")
        ' A shape 0.9% wider than the answer passes the 2% rule; cand.doc's 5.8% fails it (see above).
        Dim near As clsWordLib = Open(Changed(Sub(r) r.Elements("Shape").First().SetAttributeValue("Width", "143")))
        Assert.True(modExamFun.Judge_WordArticle(48, near, cw2, Shape("Text Box 1"), True).AnsFlag)
        ' Positions pass when one axis is within 3 cm.
        Dim moved As clsWordLib = Open(Changed(Sub(r) r.Elements("Shape").First().SetAttributeValue("Left", "113.4")))
        Assert.True(modExamFun.Judge_WordArticle(47, moved, cw2, Shape("Text Box 1"), True).AnsFlag)
        Dim far As clsWordLib = Open(Changed(Sub(r)
                                                 r.Elements("Shape").First().SetAttributeValue("Left", "283.5")
                                                 r.Elements("Shape").First().SetAttributeValue("Top", "255")
                                             End Sub))
        Assert.False(modExamFun.Judge_WordArticle(47, far, cw2, Shape("Text Box 1"), True).AnsFlag)
        ' Text column widths within 5%: a right margin 5 pt wider narrows each column by 2.5 pt (1.3%).
        Dim cols As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Element("PageSetup").SetAttributeValue("RightMargin", "95")))
        Dim ans As ownWordAns = modExamFun.Judge_WordArticle(39, cols, cw2, Item(1, 0), False)
        Assert.True(ans.AnsFlag)
        Assert.Equal("6.95cm", ans.Anstest)
        ' A merge field that differs only by its MERGEFORMAT switch after NEXT.
        Dim nextStd As clsWordLib = Open(Changed(Sub(r) r.Elements("Field").First().SetAttributeValue("Code", "NEXT")))
        Dim nextCand As clsWordLib = Open(Changed(Sub(r) r.Elements("Field").First().SetAttributeValue("Code", "NEXT  \* MERGEFORMAT")))
        Assert.True(modExamFun.Judge_WordArticle(280, nextCand, nextStd, Item(1, 1), False).AnsFlag)
    End Sub

    <Fact>
    Public Sub TablesSectionsAndSearchesReadEveryPart()
        Dim cw2 As clsWordLib = Open("std.doc")
        ' Both column bounds 0 cover every column from the first.
        Assert.Equal("加粗", cw2.getTableCellFontBold(1, 1, 0, 0, 0))
        Assert.Equal("自動", cw2.getTableCellFontColor(1, 0, 0, 0, 0))
        Assert.Equal("橫向", cw2.getTableCellOrientation(1, 0, 0, 0, 0))
        Assert.Equal("置中", cw2.getTableCellVerticalAlignment(1, 0, 0, 0, 0))
        ' "第二" is in paragraph 2 and again in paragraph 5.
        Assert.Equal("2第二", cw2.Demo_GetParagraphsFindText(2, "第二"))
        Dim even As clsWordLib = Open(Changed(Sub(r) r.Elements("Section")(1).Element("PageSetup").SetAttributeValue("SectionStart", "3")))
        Assert.Equal("自下偶數頁起", even.GetSectionStart(2))
        Dim noLine As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Element("PageSetup").Element("TextColumns").SetAttributeValue("LineBetween", "0")))
        Assert.Equal("2欄無分欄線", noLine.GetSectionTextColumnsAndLineBetween(1))
        ' A red bottom border on the first cell of row 1 only.
        Dim bottom As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Element("Table").Element("Row").Element("Cell").Add(
                                                    XElement.Parse("<Borders><Border Type=""-3"" LineStyle=""1"" LineWidth=""12"" Color=""255""/></Borders>"))))
        Assert.Equal("框線格式不一致", bottom.getTableCellBordersBottomLineStyleAll(1, 1))
    End Sub

    <Fact>
    Public Sub NamesShapesAndPagesFollowWord()
        Dim cw2 As clsWordLib = Open("std.doc")
        Assert.Equal("靠左", cw2.NameAlignVertical(0))
        Assert.Equal("靠右", cw2.NameAlignVertical(3))
        Assert.Equal("文字在前", cw2.NameWrapFormatType(3, 0))
        Assert.Equal("文字在前", Open(Changed(Sub(r) r.Element("Shape").Element("WrapFormat").SetAttributeValue("Type", 6))).getShapesWrapFormatType(1))
        Assert.Equal("1號線", cw2.NameTabLeader(1))
        Assert.Equal("無", cw2.NameTabLeader(0))
        Assert.Equal("黑色", cw2.NameColor(0))
        Assert.Equal("wdFormLetters", cw2.GetMainMergeMainDocumentType())
        ' A linked inline picture in a document without floating shapes.
        Assert.Equal("photo.jpg", Open(Changed(Sub(r) r.Elements("Shape").Remove())).getShapesLinkFormatSourceName(1))
        ' Page 3 of a two-page document gives ""; page 1 shows its section, page 2 only its own text.
        Assert.Equal("", cw2.SelectionDePage1(3))
        Dim found As Boolean
        Ui.Run(Sub()
                   cw2.SelectionDePage1(1)
                   cw2.SelectionDePage(2)
                   found = cw2.TestGetContentFindTextChrW(AscW("練"c), 2, 1)
               End Sub, Ui.Answer(), Ui.Answer(), Ui.Answer(), Ui.Answer())
        Assert.StartsWith("人生的旅程" & vbCr, Ui.Messages(0))
        Assert.Equal("第二頁從這裡開始。之後還有一句。" & vbCr & "{ MERGEFIELD 姓名 } 您好" & vbCr, Ui.Messages(1))
        Assert.True(found)
    End Sub

    <Fact>
    Public Sub NamesOfWordValues()
        Dim cw As New clsWordLib(False)
        Assert.Equal("排列不一致", cw.NameAlignment(9999999))
        Assert.Equal("分散", cw.NameAlignment(4))
        Assert.Equal(" 2線", cw.NameUnderLine(2))
        Assert.Equal("-", cw.NameUnderLine(9999999))
        Assert.Equal("自動", cw.NameColor(-16777216))
        Assert.Equal("", cw.NameWdColor(-16777216))
        Assert.Equal("自訂", cw.NameColorIndex(-1))
        Assert.Equal("固定行高", cw.NameLineSpacingRule(4))
        Assert.Equal("文字在後", cw.NameWrapFormatType(5, 0))
        Assert.Equal("灰階", cw.NamePictureFormatColorType(2))
    End Sub

    <Fact>
    Public Sub ReadersReportTheTextAskedFor()
        Dim cw As clsWordLib = Open("std.doc")
        ' The found text's colour (red title), and the font of the text searched for.
        Assert.Equal(6, cw.GetSelectionFindTextColor("人生"))
        Dim more As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Add(Enumerable.Range(1, 6).Select(Function(i) New XElement("Paragraph", New XElement("Run", "x"))))))
        Assert.Equal("Arial", more.GetSelectionFindFontStyle("Item"))
        ' The character at paragraph 3, position 1 is "I"; a "W" elsewhere (bold, 14pt) is no match.
        Assert.Equal("I", cw.GetParagraphsCharAscW(3, 1, AscW("W")))
        Assert.Equal("", cw.GetParagraphsCharAscWFontSize(3, 1, AscW("W")))
        Assert.Equal("", cw.GetParagraphsCharAscWFontBold(3, 1, AscW("W")))
        Assert.Equal("W87", cw.GetParagraphsCharAscW(2, 1, AscW("W")))
        Assert.Equal("加粗", cw.GetParagraphsCharAscWFontBold(2, 1, AscW("W")))
        ' Underline colour over a paragraph range, as for one paragraph.
        Dim ul As clsWordLib = Open(Changed(Sub(r) r.Element("Section").Element("Paragraph").Element("Run").SetAttributeValue("UnderlineColor", "255")))
        Assert.Equal(ul.getParagraphsFontUnderlineColor(1), ul.getParagraphsFontUnderlineColor(1, 1))
        Assert.NotEqual("", ul.getParagraphsFontUnderlineColor(1, 1))
        ' Paper sizes B4 (10) and B5 (11) in both sections.
        For Each c In {New String() {"10", "B4"}, New String() {"11", "B5"}}
            Dim paper As clsWordLib = Open(Changed(Sub(r) r.Descendants("PageSetup").ToList().ForEach(Sub(ps) ps.SetAttributeValue("PaperSize", c(0)))))
            Assert.Equal(c(1), paper.getPagePaperSize())
        Next
        ' A table with a third column is not the merged table of the answer, though cell (1,1) agrees.
        Dim wide As clsWordLib = Open(Changed(Sub(r)
                                                  For Each row In r.Element("Section").Element("Table").Elements("Row")
                                                      row.Add(New XElement("Cell", New XAttribute("Width", "50"), New XElement("Paragraph", New XElement("Run", "x"))))
                                                  Next
                                              End Sub))
        Assert.False(modExamFun.Judge_WordArticle(94, wide, cw, Item(1, 0, 1, 1), False).AnsFlag)
        Assert.False(modExamFun.Judge_WordArticle(97, wide, cw, Item(1, 0, 1, 1), False).AnsFlag)
        Assert.True(modExamFun.Judge_WordArticle(97, Open("std.doc"), cw, Item(1, 0, 1, 1), False).AnsFlag)
    End Sub

    <Fact>
    Public Sub FailedOpenAndSaveReachTheCaller()
        Dim cw As clsWordLib = Open("std.doc")
        Dim missing As String = Path.Combine(Path.GetTempPath(), "word-" & Guid.NewGuid().ToString("N") & ".doc")
        Assert.ThrowsAny(Of Exception)(Sub() cw.OpenFile(missing))
        Assert.ThrowsAny(Of Exception)(Sub() cw.OpenFile(missing, False, True))
        ' The answer's folder is gone, so saving fails.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "word-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(DataDir, "std.doc"), Path.Combine(dir, "a.doc"))
        Dim ans As clsWordLib = Open(Path.Combine(dir, "a.doc"))
        Directory.Delete(dir, True)
        Assert.ThrowsAny(Of Exception)(Sub() ans.save(False))
        ' After the time is out each failure prompts again until the cap; a tenth prompt would be a stuck window.
        Dim prompts As Integer = 0
        Ui.Run(Sub() Assert.ThrowsAny(Of Exception)(Sub() ans.save(True)),
               Enumerable.Range(1, 9).Select(Function(i) OnForm(Of frmMsgDialog)(Sub(d)
                                                                                     prompts += 1
                                                                                     d.OK_Button.PerformClick()
                                                                                 End Sub)).ToArray())
        Assert.Equal(9, prompts)
    End Sub

    <Fact>
    Public Sub SavedDocumentReadsBackAndOldTextIsReported()
        Dim cw As clsWordLib = Open("cand.doc")
        Dim saved As String = Path.Combine(Path.GetTempPath(), "word-" & Guid.NewGuid().ToString("N") & ".doc")
        cw.SaveAs(saved)
        cw.CloseCurrentDocument()
        Dim again As clsWordLib = Open(saved)
        Assert.Equal("李小華", again.getTableCellText(1, 2, 1))
        Assert.Equal(Open("cand.doc").getParagraphsText(1, 9), again.getParagraphsText(1, 9))
        ' Text that should have been replaced still stands in paragraph 2.
        Assert.Equal("段落內尚有『練習』,未取代成為『舊字』", again.GetParagraphsFindTextMuiltCount(2, 2, "練習", "舊字"))
    End Sub
End Class
