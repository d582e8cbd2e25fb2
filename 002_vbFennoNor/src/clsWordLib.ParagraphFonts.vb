' Reads character and paragraph formatting from a Word document through the interop object model
' and returns it as text or numbers. Every method follows one pattern: it builds a Range from the
' start of one paragraph to the end of another, stores it in the shared field oRange, often
' selects it, and then reads one Font or ParagraphFormat property. Because oRange and the visible
' selection are overwritten on each call, a caller must not expect either to survive a call. Any
' COM error, such as a paragraph index out of range, is caught and turned into "", 0 or False
' instead of being raised.
Imports Microsoft.Office.Interop

Partial Public Class clsWordLib

#Region "DocumentFont段落缩进格式大小不参与运算直接格式获取的属性方法，因为运算量大时，效率降低且不详细"
    ''' <summary>选取段落所有内容,取英文字体名称，应用于段落不同英文字体的属性试题</summary>
    Public Function getParagraphsFontName() As String
        ''---difficult of timer: 1
        On Error GoTo Err_Handler
        ' Whole-document variant: it takes every paragraph from the first through the count, and
        ' Word always keeps at least one paragraph.
        Dim i2 As Integer
        i2 = Me.oDocument.Paragraphs.Count
        ' When the range mixes fonts, Word returns an empty Name, so "" here means either mixed
        ' fonts or an error.
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(1).Range.Start, Me.oDocument.Paragraphs(i2).Range.End)
        ' Select moves the user's visible selection to the range; the value read does not depend
        ' on it.
        oRange.Select()
        getParagraphsFontName = Me.oRange.Font.Name

        Exit Function
' Reached on any COM failure; the empty string is the only error signal callers get.
Err_Handler:
        getParagraphsFontName = ""
    End Function


    ''' <summary>选取段落所有内容,取英文字体名称，应用于段落不同的英文字体的属性试题</summary>
    Public Function getParagraphsFontNameAscii() As String
        ''---difficult of timer: 1 
        On Error GoTo Err_Handler
        Dim i As Integer
        i = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(1).Range.Start, Me.oDocument.Paragraphs(i).Range.End)
        oRange.Select()
        ' NameAscii is the font Word applies to Latin characters, so East Asian text in the range
        ' does not affect it.
        getParagraphsFontNameAscii = Me.oRange.Font.NameAscii

        Exit Function
Err_Handler:
        getParagraphsFontNameAscii = ""
    End Function

    ''' <summary>取段落的有效字体名称，应用于段落不同的英文字体的属性试题</summary>
    Public Function getParagraphsFontNameAscii(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        ' Start and end come from the same paragraph, so the range equals that paragraph including
        ' its mark; p is 1-based, and 0 or a value above the count raises an error and gives "".
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsFontNameAscii = Me.oRange.Font.NameAscii

        Exit Function
Err_Handler:
        getParagraphsFontNameAscii = ""
    End Function

    ''' <summary>取段落的有效字体名称，应用于段落不同的英文字体的属性试题</summary>
    Public Function getParagraphsFontNameAscii(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Handler
        ' A pEnd of 0 means "through the last paragraph", e.g. p=2, pEnd=0 in a 5-paragraph
        ' document reads paragraphs 2 to 5.
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        getParagraphsFontNameAscii = Me.oRange.Font.NameAscii

        Exit Function
Err_Handler:
        getParagraphsFontNameAscii = ""
    End Function

    ''' <summary>选取段落所有内容,取中文字体名称，应用于段落不同的中文字体的属性试题</summary>
    Public Function getParagraphsFontNameFarEast() As String
        ''---difficult of timer: 1
        On Error GoTo Err_Handler
        Dim i As Integer
        i = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(1).Range.Start, Me.oDocument.Paragraphs(i).Range.End)
        oRange.Select()
        ' NameFarEast is the font Word applies to East Asian characters; mixed East Asian fonts
        ' give "".
        getParagraphsFontNameFarEast = Me.oRange.Font.NameFarEast

        Exit Function
Err_Handler:
        getParagraphsFontNameFarEast = ""
    End Function


    ''' <summary>取段落的中文字体名称，应用于段落不同的中文字体的属性试题</summary>
    Public Function getParagraphsFontNameFarEast(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsFontNameFarEast = Me.oRange.Font.NameFarEast

        Exit Function
Err_Handler:
        getParagraphsFontNameFarEast = ""
    End Function


    ''' <summary>取多个段落的中文字体名称，应用于段落不同的中文字体的属性试题</summary>
    Public Function getParagraphsFontNameFarEast(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Handler
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        getParagraphsFontNameFarEast = Me.oRange.Font.NameFarEast

        Exit Function
Err_Handler:
        getParagraphsFontNameFarEast = ""
    End Function


    ''' <summary>取段落的有效字体名称，应用于段落不同的中文字体的属性试题</summary>
    Public Function getParagraphsFontNameFarEast98(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        '---difficult of timer: 2*n
        Dim i2 As Integer
        ' The end is two paragraphs before the last, e.g. with 10 paragraphs and p=3 the range is
        ' paragraphs 3 to 8.
        i2 = Me.oDocument.Paragraphs.Count - 2
        ' Zero or negative p is clamped to the first paragraph rather than raising an error.
        If p <= 0 Then p = 1
        ' When p reaches that end, the range shrinks to paragraph p alone, e.g. 10 paragraphs and
        ' p=9 gives i2=9 and reads only paragraph 9.
        If p >= i2 Then i2 = p  '单独取段时意义
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(i2).Range.End)
        oRange.Select()
        getParagraphsFontNameFarEast98 = Me.oRange.Font.NameFarEast

        Exit Function
Err_Handler:
        getParagraphsFontNameFarEast98 = ""
    End Function


    ''' <summary>取段落有效字体，不能取不同字体类型的段落</summary>
    Public Function getParagraphsFontName(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        ' Reads Name, so a paragraph with mixed Latin and East Asian fonts can also yield "".
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsFontName = Me.oRange.Font.Name

        Exit Function
Err_Handler:
        getParagraphsFontName = ""
    End Function


    ''' <summary>取多个段落有效字体，不能取不同字体类型的段落</summary>
    Public Function getParagraphsFontName(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Handler
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        getParagraphsFontName = Me.oRange.Font.Name

        Exit Function
Err_Handler:
        getParagraphsFontName = ""
    End Function


    ''' <summary>获取段落的字符个数</summary>
    Public Function getParagraphsCharactersCount(ByVal p As Integer) As Long
        On Error GoTo Err_Handler
        ' Characters.Count includes the paragraph mark, so a paragraph holding "abc" gives 4.
        Me.oRange = Me.oDocument.Paragraphs(p).Range
        getParagraphsCharactersCount = Me.oRange.Characters.Count

        Exit Function
Err_Handler:
        getParagraphsCharactersCount = 0
    End Function


    ''' <summary>取段落中指定字符的加粗与颜色</summary>
    Public Function getParagraphsSingleTextBoldColor(ByVal p As Integer, ByVal c As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Paragraphs(p).Range
        ' c is a 1-based index into the paragraph; the result is "粗" when bold, followed by
        ' whatever NameColor returns for the character's color value, and an out-of-range c gives
        ' "".
        getParagraphsSingleTextBoldColor = IIf(Me.oRange.Characters(c).Font.Bold = True, "粗", "") & NameColor(Me.oRange.Characters(c).Font.Color)

        Exit Function
Err_Handler:
        getParagraphsSingleTextBoldColor = ""
    End Function


    ''' <summary>取从段落p到段落p2的文本</summary>
    Public Function getParagraphsText(ByVal p As Integer, ByVal p2 As Integer) As String
        On Error GoTo Err_Handler
        ' The text covers p through p2 and keeps each paragraph's closing carriage return.
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p2).Range.End)
        oRange.Select()
        getParagraphsText = Me.oRange.Text

        Exit Function
Err_Handler:
        getParagraphsText = ""
    End Function


    ''' <summary>取段落的文本</summary>
    Public Function getParagraphsText(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsText = Me.oRange.Text

        Exit Function
Err_Handler:
        getParagraphsText = ""
    End Function


    ''' <summary>取段落中指定字符的文本</summary>
    Public Function getParagraphsSingleText(ByVal p As Integer, ByVal Noindex As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Noindex is 1-based; the last valid index is the paragraph mark, and 0 or a larger index
        ' gives "".
        getParagraphsSingleText = Me.oRange.Characters(Noindex).Text

        Exit Function
Err_Handler:
        getParagraphsSingleText = ""
    End Function


    ''' <summary>取段落中指定字符的字体名称</summary>
    Public Function getParagraphsSingleTextFontName(ByVal p As Integer, ByVal Noindex As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsSingleTextFontName = Me.oRange.Characters(Noindex).Font.Name

        Exit Function
Err_Handler:
        getParagraphsSingleTextFontName = ""
    End Function


    ''' <summary>取段落中指定字符的字号，以pt表示</summary>
    Public Function getParagraphsSingleFontSize(ByVal p As Integer, ByVal Noindex As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Single.ToString follows the current culture, so 10.5 becomes "10.5pt" or "10,5pt"
        ' depending on the system settings.
        getParagraphsSingleFontSize = Me.oRange.Characters(Noindex).Font.Size.ToString & "pt"

        Exit Function
Err_Handler:
        getParagraphsSingleFontSize = ""
    End Function


    ''' <summary>取段落的有效字号</summary>
    Public Function getParagraphsFontSize() As Single
        ''---difficult of timer: 1
        On Error GoTo Err_Handler
        Dim i2 As Integer
        i2 = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(1).Range.Start, Me.oDocument.Paragraphs(i2).Range.End)
        oRange.Select()
        ' If sizes differ across the range, Word reports wdUndefined (9999999) rather than raising
        ' an error, so that value reaches the caller unchanged.
        getParagraphsFontSize = Me.oRange.Font.Size

        Exit Function
Err_Handler:
        getParagraphsFontSize = 0
    End Function


    ''' <summary>取段落有效字号，不能取不同字号大小的段落</summary>
    Public Function getParagraphsFontSize(ByVal p As Integer) As Single
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        getParagraphsFontSize = Me.oRange.Font.Size

        Exit Function
Err_Handler:
        getParagraphsFontSize = 0
    End Function


    ''' <summary>取段落有效字号，不能取不同字号大小的段落</summary>
    Public Function getParagraphsFontSize(ByVal p As Integer, ByVal pEnd As Integer) As Single
        On Error GoTo Err_Handler
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        ' Unlike the one-argument form, this one does not select the range, so the user's
        ' selection is left where it was.
        getParagraphsFontSize = Me.oRange.Font.Size

        Exit Function
Err_Handler:
        getParagraphsFontSize = 0
    End Function


    ''' <summary>取段落有效字号</summary>
    Public Function getParagraphsFontSize98(ByVal p As Integer) As Single
        On Error GoTo Err_Handler
        '---difficult of timer: 2*n
        Dim i2 As Integer
        ' p is clamped before the end is computed, so p=0 reads from paragraph 1.
        If p <= 0 Then p = 1
        i2 = Me.oDocument.Paragraphs.Count - 2
        ' Same clamp as getParagraphsFontNameFarEast98, written the other way round: with 10
        ' paragraphs p=8 keeps 3..8 as 8..8, and p=9 becomes 9..9.
        If i2 < p Then i2 = p  '单独取段时意义
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(i2).Range.End)
        getParagraphsFontSize98 = Me.oRange.Font.Size

        Exit Function
Err_Handler:
        getParagraphsFontSize98 = 0
    End Function


    ''' <summary>取段落有效字间距</summary>
    Public Function getParagraphsFontSpacing(ByVal p As Integer) As Single
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Spacing is the character spacing in points, where 0 is normal and negative values
        ' condense; mixed spacing gives wdUndefined.
        getParagraphsFontSpacing = Me.oRange.Font.Spacing

        Exit Function
Err_Handler:
        getParagraphsFontSpacing = 0
    End Function

    ''' <summary>取段落有效字间距</summary>
    Public Function getParagraphsFontSpacing(ByVal p As Integer, ByVal pEnd As Integer) As Single
        On Error GoTo Err_Handler
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        getParagraphsFontSpacing = Me.oRange.Font.Spacing

        Exit Function
Err_Handler:
        getParagraphsFontSpacing = 0
    End Function


    ''' <summary>取段落中指定字符的字号</summary>
    Public Function getParagraphsFontSizeXXX(ByVal p As Integer, ByVal Noindex As Integer) As Single
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        ' The strict less-than excludes the last character, normally the paragraph mark; if the
        ' index fails the check, the function returns the Single default of 0 without raising an
        ' error.
        If Noindex < Me.oRange.Characters.Count Then getParagraphsFontSizeXXX = Me.oRange.Characters(Noindex).Font.Size

        Exit Function
Err_Handler:
        getParagraphsFontSizeXXX = 0
    End Function


    ''' <summary>段落居中,段落对齐有7个值：-1，0，1，2，3，4，9</summary>
    Public Function getParagraphsAlignment(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Alignment over a single paragraph is always a concrete value, and NameAlignment turns it
        ' into the returned text.
        getParagraphsAlignment = NameAlignment(Me.oRange.ParagraphFormat.Alignment)

        Exit Function
Err_Handler:
        getParagraphsAlignment = ""

    End Function


    ''' <summary>段落居中,段落对齐有7个值：-1，0，1，2，3，4，9</summary>
    Public Function getParagraphsAlignment(ByVal p As Integer, ByVal Pend As Integer) As String
        On Error GoTo Err_Handler
        If Pend = 0 Then Pend = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(Pend).Range.End)
        oRange.Select()
        ' When the paragraphs differ in alignment, Word reports wdUndefined, and that is the value
        ' passed to NameAlignment.
        getParagraphsAlignment = NameAlignment(Me.oRange.ParagraphFormat.Alignment)

        Exit Function
Err_Handler:
        getParagraphsAlignment = ""

    End Function

    ''' <summary>取段落中指定字符是否加粗</summary>
    Public Function getParagraphsFontBoldzzz(ByVal p As Integer, ByVal Noindex As Integer) As Boolean
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Same guard as getParagraphsFontSizeXXX: the paragraph mark and any larger index give
        ' False, exactly as an unbolded character does.
        If Noindex < Me.oRange.Characters.Count Then getParagraphsFontBoldzzz = Me.oRange.Characters(Noindex).Font.Bold

        Exit Function
Err_Handler:
        getParagraphsFontBoldzzz = False
    End Function


    ''' <summary>取段落的词数</summary>
    Public Function getParagraphsＷordCount(ByVal p As Integer) As Integer
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Word's Words collection also treats punctuation and the paragraph mark as items, so this
        ' count can exceed the number of real words.
        getParagraphsＷordCount = Me.oRange.Words.Count

        Exit Function
Err_Handler:
        getParagraphsＷordCount = 0
    End Function


    ''' <summary>取段落的有效字符加粗</summary>
    Public Function getParagraphsFontBold(ByVal p As Integer) As String
        On Error GoTo Err_Handler
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(p).Range.End)
        oRange.Select()
        ' Bold equals True only when the whole range is bold; a partly bold paragraph reports
        ' wdUndefined and therefore gives "未加粗".
        getParagraphsFontBold = IIf(Me.oRange.Font.Bold = True, "加粗", "未加粗")

        Exit Function
Err_Handler:
        getParagraphsFontBold = ""
    End Function

    ''' <summary>取段落的有效字符加粗</summary>
    Public Function getParagraphsFontBold(ByVal p As Integer, ByVal pEnd As Integer) As String
        On Error GoTo Err_Handler
        If pEnd = 0 Then pEnd = Me.oDocument.Paragraphs.Count
        Me.oRange = Me.oDocument.Range(Me.oDocument.Paragraphs(p).Range.Start, Me.oDocument.Paragraphs(pEnd).Range.End)
        oRange.Select()
        ' Over several paragraphs the same rule applies, so one unbolded character anywhere in the
        ' range gives "未加粗".
        getParagraphsFontBold = IIf(Me.oRange.Font.Bold = True, "加粗", "未加粗")

        Exit Function
Err_Handler:
        getParagraphsFontBold = ""
    End Function

#End Region

End Class
