' Stand-in for Word's object model (Microsoft.Office.Interop.Word): a document held in memory as the
' XML tree of its file (one element per object, one attribute per property, in points, colour numbers
' and enum values), its stories of paragraphs, and ranges over their character positions.
Imports System.Text

Namespace Microsoft.Office.Interop.Word

    Friend Module Xp
        ''' <summary>Word's wdUndefined: what a range reports where its parts differ.</summary>
        Friend Const Undefined As Integer = 9999999
        Friend ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Friend Function Given(ByVal x As Object) As Boolean
            Return x IsNot Nothing AndAlso Not TypeOf x Is System.Reflection.Missing
        End Function

        Friend Function Attr(ByVal e As XElement, ByVal name As String, ByVal def As String) As String
            If e Is Nothing OrElse e.Attribute(name) Is Nothing Then Return def
            Return e.Attribute(name).Value
        End Function

        ''' <summary>The value that every item gives, or Nothing where two differ.</summary>
        Friend Function CommonOf(Of T)(ByVal items As IEnumerable(Of T), ByVal f As Func(Of T, String)) As String
            Dim r As String = Nothing
            Dim any As Boolean = False
            For Each x As T In items
                Dim v As String = f(x)
                If Not any Then
                    r = v
                    any = True
                ElseIf v <> r Then
                    Return Nothing
                End If
            Next
            Return If(any, r, f(Nothing))
        End Function

        Friend Function Common(ByVal els As IEnumerable(Of XElement), ByVal name As String, ByVal def As String) As String
            Return CommonOf(els, Function(e) Attr(e, name, def))
        End Function

        Friend Function Num(ByVal v As String) As Single
            If v Is Nothing Then Return Undefined
            Return Single.Parse(v, Inv)
        End Function

        Friend Function Int(ByVal v As String) As Integer
            If v Is Nothing Then Return Undefined
            Return CInt(Double.Parse(v, Inv))
        End Function

        ''' <summary>The palette index (WdColorIndex) of a colour number: 0 for automatic, -1 for a colour off the palette.</summary>
        Friend Function IndexOfColor(ByVal color As Integer) As Integer
            If color = Undefined Then Return Undefined
            If color = -16777216 Then Return 0
            Dim palette() As Integer = {0, 16711680, 16776960, 65280, 16711935, 255, 65535, 16777215,
                                        8388608, 8421376, 32768, 8388736, 128, 32896, 8421504, 12632256}
            Dim i As Integer = Array.IndexOf(palette, color)
            Return If(i >= 0, i + 1, -1)
        End Function

        ''' <summary>Maps a path written with backslashes when the file is not found as written.</summary>
        Friend Function LocalPath(ByVal path As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c AndAlso Not IO.File.Exists(path) Then Return path.Replace("\"c, "/"c)
            Return path
        End Function

        Friend Function RunText(ByVal run As XElement) As String
            Dim sb As New StringBuilder()
            For Each t As XText In run.Nodes().OfType(Of XText)()
                sb.Append(t.Value)
            Next
            Return sb.ToString()
        End Function
    End Module

    ''' <summary>A story: the main text, a header or footer, a text box. Each paragraph ends in vbCr.</summary>
    Friend Class Story
        Friend ReadOnly Doc As Document
        Friend ReadOnly Paras As New List(Of Paragraph)
        Private ReadOnly sb As New StringBuilder()
        Friend Text As String = ""

        Friend Sub New(ByVal d As Document)
            Doc = d
        End Sub

        Friend Sub New(ByVal d As Document, ByVal paraEls As IEnumerable(Of XElement))
            Doc = d
            For Each p As XElement In paraEls
                Add(p, 1)
            Next
            If Paras.Count = 0 Then Add(New XElement("Paragraph"), 1)
        End Sub

        Friend Function Add(ByVal el As XElement, ByVal sectionIndex As Integer) As Paragraph
            Dim p As New Paragraph(Me, el, sectionIndex, Text.Length)
            sb.Append(p.OwnText).Append(vbCr)
            Text = sb.ToString()
            Paras.Add(p)
            Return p
        End Function

        Friend Function ParaIndexAt(ByVal pos As Integer) As Integer
            For i As Integer = 0 To Paras.Count - 1
                If pos < Paras(i).EndPos Then Return i
            Next
            Return Paras.Count - 1
        End Function

        Friend Function ParasIn(ByVal s As Integer, ByVal e As Integer) As List(Of Paragraph)
            Dim a As Integer = ParaIndexAt(s)
            Dim b As Integer = ParaIndexAt(Math.Max(s, e - 1))
            Return Paras.GetRange(a, b - a + 1)
        End Function

        ''' <summary>The run of each character in s..e (the one at s for an empty range); Nothing stands for the defaults.</summary>
        Friend Function RunsIn(ByVal s As Integer, ByVal e As Integer) As List(Of XElement)
            Dim l As New List(Of XElement)
            Dim pos As Integer = s
            Do
                Dim p As Paragraph = Paras(ParaIndexAt(pos))
                l.Add(p.RunAt(pos - p.Start))
                pos += 1
            Loop While pos < e
            Return l
        End Function
    End Class

    Public Class Document
        Friend Root As XElement
        Friend FullPath As String
        Friend IsReadOnly As Boolean
        Friend App As Application
        Friend Main As Story
        Friend Sel As Selection
        Friend Secs As New List(Of Section)
        Friend Tabs As New List(Of Table)

        ''' <summary>A new blank document: one section holding one empty paragraph.</summary>
        Public Sub New()
            Me.New(Nothing, New XElement("Document", New XElement("Section", New XElement("Paragraph"))), "")
        End Sub

        Friend Sub New(ByVal a As Application, ByVal r As XElement, ByVal path As String)
            App = If(a, New Application())
            Root = r
            FullPath = path
            Main = New Story(Me)
            For Each secEl As XElement In Root.Elements("Section")
                Dim sec As New Section(Me, secEl, Secs.Count + 1)
                Secs.Add(sec)
                If Not secEl.Elements("Paragraph").Any() AndAlso Not secEl.Elements("Table").Any() Then secEl.Add(New XElement("Paragraph"))
                For Each child As XElement In secEl.Elements()
                    If child.Name.LocalName = "Paragraph" Then
                        Main.Add(child, sec.Index)
                    ElseIf child.Name.LocalName = "Table" Then
                        Tabs.Add(New Table(Me, child, sec.Index))
                    End If
                Next
            Next
            Sel = New Selection(Main)
        End Sub

        Friend ReadOnly Property DefaultFont As XElement
            Get
                Return Root.Element("Font")
            End Get
        End Property

        Public Sub Activate()
            App.Attach(Me)
        End Sub

        Public Sub Save()
            ' An unnamed or read-only document makes this stub throw an IOException. Word instead
            ' shows its Save As dialog in that case. The XML tree is written to FullPath as it is,
            ' with no check of the file's format.
            If IsReadOnly OrElse FullPath = "" Then Throw New IO.IOException("The document is read-only or has no file name.")
            Root.Save(FullPath, SaveOptions.DisableFormatting)
        End Sub

        Public Sub SaveAs(Optional ByVal FileName As Object = Nothing, Optional ByVal FileFormat As Object = Nothing,
                          Optional ByVal LockComments As Object = Nothing, Optional ByVal Password As Object = Nothing,
                          Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal WritePassword As Object = Nothing,
                          Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal EmbedTrueTypeFonts As Object = Nothing,
                          Optional ByVal SaveNativePictureFormat As Object = Nothing, Optional ByVal SaveFormsData As Object = Nothing,
                          Optional ByVal SaveAsAOCELetter As Object = Nothing, Optional ByVal Encoding As Object = Nothing,
                          Optional ByVal InsertLineBreaks As Object = Nothing, Optional ByVal AllowSubstitutions As Object = Nothing,
                          Optional ByVal LineEnding As Object = Nothing, Optional ByVal AddBiDiMarks As Object = Nothing)
            ' Only FileName is used here. FileFormat, Password, Encoding and every other argument
            ' are ignored, so the file is always written as this stub's XML tree. Word would save
            ' in the format and with the options asked for.
            If Xp.Given(FileName) Then
                FullPath = CStr(FileName)
                If IO.Path.DirectorySeparatorChar = "/"c Then FullPath = FullPath.Replace("\"c, "/"c)
                IsReadOnly = False
            End If
            Save()
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            ' Only wdSaveChanges (-1) saves here. An omitted argument or wdPromptToSaveChanges
            ' (-2) closes without saving. Word asks the user in those cases when there are unsaved
            ' changes.
            If Xp.Given(SaveChanges) AndAlso CInt(SaveChanges) = -1 Then Save()
            App.Detach(Me)
        End Sub

        Public ReadOnly Property Content As Range
            Get
                Return New Range(Main, 0, Main.Text.Length)
            End Get
        End Property

        Public Function Range(Optional ByVal Start As Object = Nothing, Optional ByVal [End] As Object = Nothing) As Range
            Return New Range(Main, If(Xp.Given(Start), CInt(Start), 0), If(Xp.Given([End]), CInt([End]), Main.Text.Length))
        End Function

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Main.Paras)
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return New Sections(Secs)
            End Get
        End Property

        ''' <summary>The page setup of all sections: each value common to them, or wdUndefined.</summary>
        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Secs.Select(Function(s) s.E.Element("PageSetup")).ToList())
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Tabs)
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me, Root.Elements("Shape").ToList())
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Root.Elements("InlineShape").ToList())
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me, Root.Elements("Field").ToList())
            End Get
        End Property

        Public ReadOnly Property MailMerge As MailMerge
            Get
                Return New MailMerge(Me)
            End Get
        End Property

        ''' <summary>Positions where pages start: the story start, each paragraph with PageBreakBefore and each section that does not start continuously.</summary>
        Friend Function PageStarts() As List(Of Integer)
            Dim l As New List(Of Integer) From {0}
            Dim lastSection As Integer = 1
            For Each p As Paragraph In Main.Paras
                Dim newSection As Boolean = p.SectionIndex <> lastSection
                lastSection = p.SectionIndex
                If p.Start = 0 Then Continue For
                Dim brk As Boolean = Xp.Attr(p.E, "PageBreakBefore", "0") <> "0"
                If newSection AndAlso Xp.Int(Xp.Attr(Secs(p.SectionIndex - 1).E.Element("PageSetup"), "SectionStart", "2")) <> WdSectionStart.wdSectionContinuous Then brk = True
                If brk AndAlso l(l.Count - 1) <> p.Start Then l.Add(p.Start)
            Next
            Return l
        End Function

        Friend Function PageOf(ByVal pos As Integer) As Integer
            Dim starts As List(Of Integer) = PageStarts()
            Dim n As Integer = 1
            For i As Integer = 0 To starts.Count - 1
                If starts(i) <= pos Then n = i + 1
            Next
            Return n
        End Function

        Public Function [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing,
                               Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing) As Range
            ' What and Name are ignored, so this stub always moves by pages and goes to the start
            ' of the page it picks. Word also goes to bookmarks, lines, sections, tables and other
            ' targets by What and Name.
            Return PageRange(0, Which, Count)
        End Function

        Friend Function PageRange(ByVal from As Integer, ByVal Which As Object, ByVal Count As Object) As Range
            Dim starts As List(Of Integer) = PageStarts()
            Dim n As Integer = If(Xp.Given(Count), CInt(Count), 1)
            Dim w As Integer = If(Xp.Given(Which), CInt(Which), WdGoToDirection.wdGoToAbsolute)
            Select Case w
                Case WdGoToDirection.wdGoToNext
                    n = PageOf(from) + n
                Case WdGoToDirection.wdGoToPrevious
                    n = PageOf(from) - n
                Case WdGoToDirection.wdGoToLast
                    n = starts.Count
            End Select
            n = Math.Max(1, Math.Min(starts.Count, n))
            Return New Range(Main, starts(n - 1), starts(n - 1))
        End Function
    End Class

    Public Class Paragraph
        Friend ReadOnly Story As Story
        Friend ReadOnly E As XElement
        Friend ReadOnly SectionIndex As Integer
        Friend ReadOnly Start As Integer
        Friend ReadOnly OwnText As String
        Friend Cell As Cell
        Private ReadOnly runEnds As New List(Of Integer)
        Private ReadOnly runs As New List(Of XElement)

        Friend Sub New(ByVal s As Story, ByVal el As XElement, ByVal sectionIdx As Integer, ByVal startPos As Integer)
            Story = s
            E = el
            SectionIndex = sectionIdx
            Start = startPos
            Dim sb As New StringBuilder()
            For Each r As XElement In el.Elements("Run")
                sb.Append(Xp.RunText(r))
                runEnds.Add(sb.Length)
                runs.Add(r)
            Next
            OwnText = sb.ToString()
        End Sub

        Friend ReadOnly Property EndPos As Integer
            Get
                Return Start + OwnText.Length + 1
            End Get
        End Property

        ''' <summary>The run of a character; the paragraph mark takes the last run's formatting.</summary>
        Friend Function RunAt(ByVal offset As Integer) As XElement
            For i As Integer = 0 To runs.Count - 1
                If offset < runEnds(i) Then Return runs(i)
            Next
            Return If(runs.Count > 0, runs(runs.Count - 1), Nothing)
        End Function

        Private ReadOnly Property Fmt As ParagraphFormat
            Get
                Return New ParagraphFormat(New List(Of Paragraph) From {Me})
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Story, Start, EndPos)
            End Get
        End Property

        Public ReadOnly Property SpaceBefore As Single
            Get
                Return Fmt.SpaceBefore
            End Get
        End Property

        Public ReadOnly Property SpaceAfter As Single
            Get
                Return Fmt.SpaceAfter
            End Get
        End Property

        Public ReadOnly Property LineSpacingRule As Integer
            Get
                Return Fmt.LineSpacingRule
            End Get
        End Property

        Public ReadOnly Property LineSpacing As Single
            Get
                Return Fmt.LineSpacing
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return Fmt.Shading
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New List(Of XElement) From {E}, True)
            End Get
        End Property

        Public ReadOnly Property TabStops As TabStops
            Get
                Return Fmt.TabStops
            End Get
        End Property

        Public ReadOnly Property DropCap As DropCap
            Get
                Return New DropCap(Me)
            End Get
        End Property
    End Class

    Public Class Paragraphs
        Private ReadOnly list As List(Of Paragraph)
        Friend Sub New(ByVal l As List(Of Paragraph))
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Paragraph
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Range
        Friend Story As Story
        Friend S As Integer
        Friend E As Integer
        Private findObj As Find

        Friend Sub New(ByVal st As Story, ByVal startPos As Integer, ByVal endPos As Integer)
            Story = st
            SetRange(startPos, endPos)
        End Sub

        Friend Sub SetRange(ByVal startPos As Integer, ByVal endPos As Integer)
            Dim n As Integer = Story.Text.Length
            S = Math.Max(0, Math.Min(n, startPos))
            E = Math.Max(S, Math.Min(n, endPos))
        End Sub

        Public Property Start As Integer
            Get
                Return S
            End Get
            Set(ByVal value As Integer)
                SetRange(value, Math.Max(value, E))
            End Set
        End Property

        Public Property [End] As Integer
            Get
                Return E
            End Get
            Set(ByVal value As Integer)
                SetRange(Math.Min(S, value), value)
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Story.Text.Substring(S, E - S)
            End Get
        End Property

        Friend ReadOnly Property Paras As List(Of Paragraph)
            Get
                Return Story.ParasIn(S, E)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Story.RunsIn(S, E), Story.Doc.DefaultFont)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Paras)
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Me)
            End Get
        End Property

        Public ReadOnly Property Words As Words
            Get
                Return New Words(Me)
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                ' A range outside the main text (a header, footer or text box) reports only the
                ' first section in this stub. Word reports the section that the story belongs to.
                If Story IsNot Story.Doc.Main Then Return New Sections(Story.Doc.Secs.GetRange(0, 1))
                Dim a As Integer = Paras(0).SectionIndex
                Dim b As Integer = Paras(Paras.Count - 1).SectionIndex
                Return New Sections(Story.Doc.Secs.GetRange(a - 1, b - a + 1))
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Sections(1).PageSetup
            End Get
        End Property

        ''' <summary>The text orientation (WdTextOrientation) common to the range's paragraphs.</summary>
        Public ReadOnly Property Orientation As Integer
            Get
                Return Xp.Int(Xp.CommonOf(Paras, Function(p) Xp.Attr(If(p Is Nothing, Nothing, p.E), "Orientation", "0")))
            End Get
        End Property

        Public ReadOnly Property HighlightColorIndex As Integer
            Get
                Return Xp.Int(Xp.Common(Story.RunsIn(S, E), "HighlightColorIndex", "0"))
            End Get
        End Property

        Public ReadOnly Property ListFormat As ListFormat
            Get
                Return New ListFormat(Paras(0).E.Element("ListFormat"))
            End Get
        End Property

        ''' <summary>The table cells that the range's paragraphs lie in.</summary>
        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Paras.Where(Function(p) p.Cell IsNot Nothing).Select(Function(p) p.Cell).Distinct().ToList())
            End Get
        End Property

        Public ReadOnly Property Find As Find
            Get
                If findObj Is Nothing Then findObj = New Find(Me)
                Return findObj
            End Get
        End Property

        Public Sub [Select]()
            Story.Doc.Sel.Story = Story
            Story.Doc.Sel.SetRange(S, E)
        End Sub

        Public Sub WholeStory()
            SetRange(0, Story.Text.Length)
        End Sub

        Public Sub Collapse(Optional ByVal Direction As Object = Nothing)
            If Xp.Given(Direction) AndAlso CInt(Direction) = WdCollapseDirection.wdCollapseEnd Then
                SetRange(E, E)
            Else
                SetRange(S, S)
            End If
        End Sub

        ''' <summary>Widens the range to whole sentences, paragraphs or the story.</summary>
        Public Function Expand(Optional ByVal Unit As Object = Nothing) As Integer
            Dim before As Integer = E - S
            Dim u As Integer = If(Xp.Given(Unit), CInt(Unit), WdUnits.wdWord)
            Dim t As String = Story.Text
            Dim first As Paragraph = Story.Paras(Story.ParaIndexAt(S))
            Dim last As Paragraph = Story.Paras(Story.ParaIndexAt(Math.Max(S, E - 1)))
            Select Case u
                Case WdUnits.wdStory
                    SetRange(0, t.Length)
                Case WdUnits.wdParagraph
                    SetRange(first.Start, last.EndPos)
                Case WdUnits.wdSentence
                    Const stops As String = ".!?。！？"
                    Dim a As Integer = S
                    While a > first.Start AndAlso stops.IndexOf(t(a - 1)) < 0
                        a -= 1
                    End While
                    Dim b As Integer = Math.Max(S, E)
                    While b < last.EndPos - 1 AndAlso stops.IndexOf(t(b)) < 0
                        b += 1
                    End While
                    b += 1
                    While b < last.EndPos - 1 AndAlso t(b) = " "c
                        b += 1
                    End While
                    SetRange(a, b)
                Case Else
                    ' In this stub, the default wdWord unit and every other unit not handled above
                    ' (wdCharacter, wdLine and so on) only widen an empty range by one character.
                    ' A non-empty range is left as it is. Word widens to whole words, lines and
                    ' the like.
                    If E = S Then SetRange(S, S + 1)
            End Select
            Return (E - S) - before
        End Function

        Public Function [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing,
                               Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing) As Range
            Return Story.Doc.PageRange(S, Which, Count)
        End Function

        Public Function Information(ByVal Type As WdInformation) As Object
            If Type = WdInformation.wdNumberOfPagesInDocument Then Return Story.Doc.PageStarts().Count
            ' Only wdNumberOfPagesInDocument is answered, by counting the page starts. Word
            ' answers every WdInformation type, such as page numbers, line positions and whether
            ' the range is in a table, where this stub throws.
            Throw New ArgumentException("Information " & CInt(Type) & " is not held by the stand-in.")
        End Function

        Public Function ComputeStatistics(ByVal Statistic As WdStatistic) As Integer
            If Statistic = WdStatistic.wdStatisticPages Then
                Return Story.Doc.PageStarts().Where(Function(p) p < E).Count()
            End If
            ' Only wdStatisticPages is counted: the number of page starts that lie before the
            ' range's end. Word also counts words, characters, lines and paragraphs, where this
            ' stub throws an ArgumentException.
            Throw New ArgumentException("Statistic " & CInt(Statistic) & " is not held by the stand-in.")
        End Function
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(ByVal st As Story)
            MyBase.New(st, 0, 0)
        End Sub

        Private Function Target(ByVal unit As Object, ByVal pos As Integer) As Integer
            If Xp.Given(unit) AndAlso CInt(unit) = WdUnits.wdStory Then Return 0
            Return Story.Paras(Story.ParaIndexAt(pos)).Start
        End Function

        Private Shared Function Extends(ByVal extend As Object) As Boolean
            Return Xp.Given(extend) AndAlso CInt(extend) = WdMovementType.wdExtend
        End Function

        ''' <summary>Moves to the start of the story (or paragraph); extending keeps the selection's start as anchor.</summary>
        Public Sub HomeKey(Optional ByVal Unit As Object = Nothing, Optional ByVal Extend As Object = Nothing)
            Dim pos As Integer = Target(Unit, S)
            If Extends(Extend) Then SetRange(pos, S) Else SetRange(pos, pos)
        End Sub

        ''' <summary>Moves the end down by paragraphs; with no renderer a line counts as a paragraph.</summary>
        Public Sub MoveDown(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing)
            Dim n As Integer = If(Xp.Given(Count), CInt(Count), 1)
            Dim pos As Integer = E
            For i As Integer = 1 To n
                Dim k As Integer = Story.ParaIndexAt(pos)
                pos = If(k + 1 < Story.Paras.Count, Story.Paras(k + 1).Start, Story.Text.Length)
            Next
            If Extends(Extend) Then SetRange(S, pos) Else SetRange(pos, pos)
        End Sub

        Public Sub MoveRight(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Extend As Object = Nothing)
            Dim n As Integer = If(Xp.Given(Count), CInt(Count), 1)
            Dim pos As Integer = Math.Min(Story.Text.Length, E + n)
            If Extends(Extend) Then SetRange(S, pos) Else SetRange(pos, pos)
        End Sub
    End Class

    Public Class Characters
        Private ReadOnly r As Range
        Friend Sub New(ByVal owner As Range)
            r = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return r.E - r.S
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Range
            Get
                If Index < 1 OrElse Index > Count Then Throw New ArgumentOutOfRangeException("Index")
                Return New Range(r.Story, r.S + Index - 1, r.S + Index)
            End Get
        End Property
    End Class

    ''' <summary>Words: a run of Latin letters or digits with its trailing spaces, or any other single character.</summary>
    Public Class Words
        Private ReadOnly items As New List(Of Range)
        Friend Sub New(ByVal r As Range)
            Dim t As String = r.Story.Text
            Dim i As Integer = r.S
            While i < r.E
                Dim j As Integer = i + 1
                If IsLatin(t(i)) Then
                    While j < r.E AndAlso IsLatin(t(j))
                        j += 1
                    End While
                End If
                While j < r.E AndAlso t(j) = " "c
                    j += 1
                End While
                items.Add(New Range(r.Story, i, j))
                i = j
            End While
        End Sub
        Private Shared Function IsLatin(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) AndAlso AscW(c) < &H2E80
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Range
            Get
                Return items(Index - 1)
            End Get
        End Property
    End Class

    Public Class Replacement
        Public Sub ClearFormatting()
        End Sub
    End Class

    ''' <summary>Find over the owner range's story: a non-empty range is searched first, a collapsed one (or the last hit) onward.</summary>
    Public Class Find
        Private ReadOnly owner As Range
        Private lastS As Integer = -1
        Private lastE As Integer = -1
        Private scopeEnd As Integer
        Private origin As Integer
        Private wrapped As Boolean

        Public Property Text As String = ""
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property Format As Boolean
        Public Property MatchCase As Boolean
        Public Property MatchWholeWord As Boolean
        Public Property MatchByte As Boolean
        Public Property MatchWildcards As Boolean
        Public Property MatchSoundsLike As Boolean
        Public Property MatchAllWordForms As Boolean
        Public ReadOnly Property Found As Boolean
        Public ReadOnly Property Replacement As New Replacement()

        Friend Sub New(ByVal r As Range)
            owner = r
        End Sub

        ''' <summary>The formatting to look for; the stand-in looks for text only, so it holds the defaults.</summary>
        Public ReadOnly Property Font As Font
            Get
                Return New Font(New List(Of XElement), owner.Story.Doc.DefaultFont)
            End Get
        End Property

        Public Sub ClearFormatting()
        End Sub

        Private Function IndexIn(ByVal t As String, ByVal a As Integer, ByVal b As Integer) As Integer
            If a < 0 OrElse a > t.Length Then Return -1
            Dim i As Integer = t.IndexOf(Text, a, If(MatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
            Return If(i >= 0 AndAlso i + Text.Length <= b, i, -1)
        End Function

        Public Function Execute(Optional ByVal FindText As Object = Nothing, Optional ByVal MatchCase As Object = Nothing,
                                Optional ByVal MatchWholeWord As Object = Nothing, Optional ByVal MatchWildcards As Object = Nothing,
                                Optional ByVal MatchSoundsLike As Object = Nothing, Optional ByVal MatchAllWordForms As Object = Nothing,
                                Optional ByVal Forward As Object = Nothing, Optional ByVal Wrap As Object = Nothing,
                                Optional ByVal Format As Object = Nothing, Optional ByVal ReplaceWith As Object = Nothing,
                                Optional ByVal Replace As Object = Nothing) As Boolean
            ' In this stub, ReplaceWith and Replace are ignored, so no text is ever replaced. The
            ' MatchSoundsLike and MatchAllWordForms arguments are dropped. MatchWholeWord,
            ' MatchWildcards and Format are stored but not used, so matching is always plain text
            ' with only MatchCase honoured. Word performs the replacement and applies all these
            ' options.
            If Xp.Given(FindText) Then Me.Text = CStr(FindText)
            If Xp.Given(MatchCase) Then Me.MatchCase = CBool(MatchCase)
            If Xp.Given(MatchWholeWord) Then Me.MatchWholeWord = CBool(MatchWholeWord)
            If Xp.Given(MatchWildcards) Then Me.MatchWildcards = CBool(MatchWildcards)
            If Xp.Given(Forward) Then Me.Forward = CBool(Forward)
            If Xp.Given(Wrap) Then Me.Wrap = CType(CInt(Wrap), WdFindWrap)
            If Xp.Given(Format) Then Me.Format = CBool(Format)
            Dim t As String = owner.Story.Text
            Dim s As Integer = owner.S
            Dim e As Integer = owner.E
            Dim goesOn As Boolean = _Found AndAlso s = lastS AndAlso e = lastE
            ' Word keeps no note of where a series of searches began: one that goes on with wdFindContinue wraps again from the last hit.
            If goesOn AndAlso Me.Wrap = WdFindWrap.wdFindContinue Then origin = e : wrapped = False
            Dim hit As Integer = -1
            If Me.Text <> "" Then
                If Not goesOn Then
                    origin = s
                    wrapped = False
                    scopeEnd = If(e > s AndAlso Me.Wrap = WdFindWrap.wdFindStop, e, t.Length)
                    hit = IndexIn(t, s, If(e > s, e, t.Length))
                    If hit < 0 AndAlso e > s AndAlso Me.Wrap <> WdFindWrap.wdFindStop Then hit = IndexIn(t, e, t.Length)
                ElseIf Not wrapped Then
                    hit = IndexIn(t, e, scopeEnd)
                Else
                    hit = IndexIn(t, e, origin)
                End If
                If hit < 0 AndAlso Not wrapped AndAlso Me.Wrap <> WdFindWrap.wdFindStop Then
                    wrapped = True
                    hit = IndexIn(t, 0, origin)
                End If
            End If
            _Found = hit >= 0
            If _Found Then
                owner.SetRange(hit, hit + Me.Text.Length)
                lastS = owner.S
                lastE = owner.E
            End If
            Return _Found
        End Function
    End Class

End Namespace
