' Stand-in for Word's object model (Microsoft.Office.Interop.Word): fonts, paragraph formats, borders,
' sections, tables, shapes and fields. Every value is read from the document's XML elements; over several
' characters, paragraphs or cells a value is the common one, or wdUndefined (9999999, "" for a name) where they differ.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Every property in these classes can only be read, while in Word most of them can also be
    ''' set. A maintainer who needs a setter must add it here.
    ''' </summary>
    Public Class Font
        Private ReadOnly runs As List(Of XElement)
        Private ReadOnly defs As XElement

        Friend Sub New(ByVal r As List(Of XElement), ByVal documentFont As XElement)
            runs = r
            defs = documentFont
        End Sub

        Private Function V(ByVal name As String, ByVal def As String) As String
            Return Xp.Common(runs, name, Xp.Attr(defs, name, def))
        End Function

        Public ReadOnly Property Name As String
            Get
                Return If(V("Name", "Times New Roman"), "")
            End Get
        End Property

        ''' <summary>The font of Latin text: the run's NameAscii, else its Name.</summary>
        Public ReadOnly Property NameAscii As String
            Get
                Dim def As String = Xp.Attr(defs, "NameAscii", Xp.Attr(defs, "Name", "Times New Roman"))
                Return If(Xp.CommonOf(runs, Function(r) Xp.Attr(r, "NameAscii", Xp.Attr(r, "Name", def))), "")
            End Get
        End Property

        Public ReadOnly Property NameFarEast As String
            Get
                Return If(V("NameFarEast", "新細明體"), "")
            End Get
        End Property

        Public ReadOnly Property Size As Single
            Get
                Return Xp.Num(V("Size", "12"))
            End Get
        End Property

        Public ReadOnly Property Bold As Integer
            Get
                Return Xp.Int(V("Bold", "0"))
            End Get
        End Property

        Public ReadOnly Property Italic As Integer
            Get
                Return Xp.Int(V("Italic", "0"))
            End Get
        End Property

        Public ReadOnly Property Underline As Integer
            Get
                Return Xp.Int(V("Underline", "0"))
            End Get
        End Property

        Public ReadOnly Property UnderlineColor As Integer
            Get
                Return Xp.Int(V("UnderlineColor", "-16777216"))
            End Get
        End Property

        Public ReadOnly Property Color As Integer
            Get
                Return Xp.Int(V("Color", "-16777216"))
            End Get
        End Property

        Public ReadOnly Property ColorIndex As Integer
            Get
                Return Xp.IndexOfColor(Color)
            End Get
        End Property

        Public ReadOnly Property Spacing As Single
            Get
                Return Xp.Num(V("Spacing", "0"))
            End Get
        End Property

        Public ReadOnly Property Position As Single
            Get
                Return Xp.Num(V("Position", "0"))
            End Get
        End Property

        Public ReadOnly Property Animation As Integer
            Get
                Return Xp.Int(V("Animation", "0"))
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(runs.Select(Function(r) If(r Is Nothing, Nothing, r.Element("Shading"))).ToList())
            End Get
        End Property

        ''' <summary>A character border is the same on every side, so any index gives it.</summary>
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(runs, False)
            End Get
        End Property
    End Class

    Public Class ParagraphFormat
        Private ReadOnly paras As List(Of Paragraph)
        Private ReadOnly els As List(Of XElement)

        Friend Sub New(ByVal p As List(Of Paragraph))
            paras = p
            els = p.Select(Function(x) x.E).ToList()
        End Sub

        Private Function V(ByVal name As String, ByVal def As String) As String
            Return Xp.Common(els, name, def)
        End Function

        Public ReadOnly Property Alignment As Integer
            Get
                Return Xp.Int(V("Alignment", "0"))
            End Get
        End Property

        Public ReadOnly Property LeftIndent As Single
            Get
                Return Xp.Num(V("LeftIndent", "0"))
            End Get
        End Property

        Public ReadOnly Property RightIndent As Single
            Get
                Return Xp.Num(V("RightIndent", "0"))
            End Get
        End Property

        Public ReadOnly Property FirstLineIndent As Single
            Get
                Return Xp.Num(V("FirstLineIndent", "0"))
            End Get
        End Property

        Public ReadOnly Property SpaceBefore As Single
            Get
                Return Xp.Num(V("SpaceBefore", "0"))
            End Get
        End Property

        Public ReadOnly Property SpaceAfter As Single
            Get
                Return Xp.Num(V("SpaceAfter", "0"))
            End Get
        End Property

        Public ReadOnly Property LineSpacingRule As Integer
            Get
                Return Xp.Int(V("LineSpacingRule", "0"))
            End Get
        End Property

        Public ReadOnly Property LineSpacing As Single
            Get
                Return Xp.Num(V("LineSpacing", "12"))
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(els.Select(Function(e) e.Element("Shading")).ToList())
            End Get
        End Property

        ''' <summary>The tab stops of the first paragraph.</summary>
        Public ReadOnly Property TabStops As TabStops
            Get
                Return New TabStops(els(0))
            End Get
        End Property
    End Class

    Public Class Shading
        Private ReadOnly els As List(Of XElement)
        Friend Sub New(ByVal e As List(Of XElement))
            els = e
        End Sub
        Public ReadOnly Property Texture As Integer
            Get
                Return Xp.Int(Xp.Common(els, "Texture", "0"))
            End Get
        End Property
        Public ReadOnly Property BackgroundPatternColor As Integer
            Get
                Return Xp.Int(Xp.Common(els, "BackgroundPatternColor", "-16777216"))
            End Get
        End Property
        Public ReadOnly Property ForegroundPatternColor As Integer
            Get
                Return Xp.Int(Xp.Common(els, "ForegroundPatternColor", "-16777216"))
            End Get
        End Property
        Public ReadOnly Property BackgroundPatternColorIndex As Integer
            Get
                Return Xp.IndexOfColor(BackgroundPatternColor)
            End Get
        End Property
    End Class

    Public Class Border
        Private ReadOnly els As List(Of XElement)
        Friend Sub New(ByVal e As List(Of XElement))
            els = e
        End Sub
        Public ReadOnly Property LineStyle As Integer
            Get
                Return Xp.Int(Xp.Common(els, "LineStyle", "0"))
            End Get
        End Property
        ''' <summary>In eighths of a point (WdLineWidth).</summary>
        Public ReadOnly Property LineWidth As Integer
            Get
                Return Xp.Int(Xp.Common(els, "LineWidth", "4"))
            End Get
        End Property
        Public ReadOnly Property Color As Integer
            Get
                Return Xp.Int(Xp.Common(els, "Color", "-16777216"))
            End Get
        End Property
        Public ReadOnly Property ColorIndex As Integer
            Get
                Return Xp.IndexOfColor(Color)
            End Get
        End Property
        Public ReadOnly Property ArtStyle As Integer
            Get
                Return Xp.Int(Xp.Common(els, "ArtStyle", "0"))
            End Get
        End Property
        Public ReadOnly Property ArtWidth As Integer
            Get
                Return Xp.Int(Xp.Common(els, "ArtWidth", "0"))
            End Get
        End Property
    End Class

    ''' <summary>The borders of one or more objects, each held as &lt;Borders&gt;&lt;Border Type="..."/&gt;&lt;/Borders&gt;.</summary>
    Public Class Borders
        Private ReadOnly owners As List(Of XElement)
        Private ReadOnly typed As Boolean
        Friend Sub New(ByVal o As List(Of XElement), ByVal byType As Boolean)
            owners = o
            typed = byType
        End Sub

        Private Function BorderOf(ByVal owner As XElement, ByVal index As Integer) As XElement
            If owner Is Nothing OrElse owner.Element("Borders") Is Nothing Then Return Nothing
            Return owner.Element("Borders").Elements("Border").FirstOrDefault(Function(b) Not typed OrElse Xp.Int(Xp.Attr(b, "Type", "0")) = index)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Border
            Get
                Return New Border(owners.Select(Function(o) BorderOf(o, Index)).ToList())
            End Get
        End Property

        Public ReadOnly Property Shadow As Integer
            Get
                Return Xp.Int(Xp.Common(owners.Select(Function(o) If(o Is Nothing, Nothing, o.Element("Borders"))), "Shadow", "0"))
            End Get
        End Property
    End Class

    Public Class TabStop
        Friend ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Position As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Position", "0"))
            End Get
        End Property
        Public ReadOnly Property Alignment As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "Alignment", "0"))
            End Get
        End Property
        Public ReadOnly Property Leader As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "Leader", "0"))
            End Get
        End Property
    End Class

    Public Class TabStops
        Implements IEnumerable
        Private ReadOnly list As List(Of TabStop)
        Friend Sub New(ByVal para As XElement)
            list = para.Elements("TabStop").Select(Function(e) New TabStop(e)).OrderBy(Function(t) t.Position).ToList()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class DropCap
        Private ReadOnly p As Paragraph
        Private ReadOnly E As XElement
        Friend Sub New(ByVal para As Paragraph)
            p = para
            E = para.E.Element("DropCap")
        End Sub
        Public ReadOnly Property Position As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "Position", "0"))
            End Get
        End Property
        Public ReadOnly Property LinesToDrop As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "LinesToDrop", "3"))
            End Get
        End Property
        ''' <summary>The dropped letter's font: the first character's unless the file names another.</summary>
        Public ReadOnly Property FontName As String
            Get
                Return Xp.Attr(E, "FontName", p.Range.Characters(1).Font.Name)
            End Get
        End Property
        Public ReadOnly Property DistanceFromText As Single
            Get
                Return Xp.Num(Xp.Attr(E, "DistanceFromText", "0"))
            End Get
        End Property
    End Class

    Public Class ListFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property ListType As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "ListType", "0"))
            End Get
        End Property
        Public ReadOnly Property ListLevelNumber As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "ListLevelNumber", "1"))
            End Get
        End Property
        Public ReadOnly Property ListValue As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "ListValue", "0"))
            End Get
        End Property
        Public ReadOnly Property ListString As String
            Get
                Return Xp.Attr(E, "ListString", "")
            End Get
        End Property
        Public ReadOnly Property SingleList As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "SingleList", "-1"))
            End Get
        End Property
        ''' <summary>The picture of a picture bullet; Nothing for any other list.</summary>
        Public ReadOnly Property ListPictureBullet As InlineShape
            Get
                If ListType <> WdListType.wdListPictureBullet Then Return Nothing
                ' Word gives the list's actual bullet picture here. This stub instead builds a new
                ' shape that carries only its type. So any other property of that picture is not
                ' read from the document, and asking the built shape for LinkFormat always throws,
                ' because it has no LinkFormat element.
                Return New InlineShape(New XElement("InlineShape", New XAttribute("Type", CInt(WdInlineShapeType.wdInlineShapePictureBullet))))
            End Get
        End Property
    End Class

    Public Class PageSetup
        Private ReadOnly els As List(Of XElement)
        Friend Sub New(ByVal e As List(Of XElement))
            els = e
        End Sub
        Private Function N(ByVal name As String, ByVal def As String) As Single
            Return Xp.Num(Xp.Common(els, name, def))
        End Function
        Private Function I(ByVal name As String, ByVal def As String) As Integer
            Return Xp.Int(Xp.Common(els, name, def))
        End Function
        Public ReadOnly Property TopMargin As Single
            Get
                Return N("TopMargin", "72")
            End Get
        End Property
        Public ReadOnly Property BottomMargin As Single
            Get
                Return N("BottomMargin", "72")
            End Get
        End Property
        Public ReadOnly Property LeftMargin As Single
            Get
                Return N("LeftMargin", "90")
            End Get
        End Property
        Public ReadOnly Property RightMargin As Single
            Get
                Return N("RightMargin", "90")
            End Get
        End Property
        Public ReadOnly Property HeaderDistance As Single
            Get
                Return N("HeaderDistance", "42.55")
            End Get
        End Property
        Public ReadOnly Property FooterDistance As Single
            Get
                Return N("FooterDistance", "49.6")
            End Get
        End Property
        Public ReadOnly Property PageWidth As Single
            Get
                Return N("PageWidth", "595.3")
            End Get
        End Property
        Public ReadOnly Property PageHeight As Single
            Get
                Return N("PageHeight", "841.9")
            End Get
        End Property
        Public ReadOnly Property Gutter As Single
            Get
                Return N("Gutter", "0")
            End Get
        End Property
        Public ReadOnly Property GutterPos As Integer
            Get
                Return I("GutterPos", "0")
            End Get
        End Property
        Public ReadOnly Property PaperSize As Integer
            Get
                Return I("PaperSize", "7")
            End Get
        End Property
        Public ReadOnly Property Orientation As Integer
            Get
                Return I("Orientation", "0")
            End Get
        End Property
        Public ReadOnly Property SectionStart As Integer
            Get
                Return I("SectionStart", "2")
            End Get
        End Property
        Public ReadOnly Property DifferentFirstPageHeaderFooter As Integer
            Get
                Return I("DifferentFirstPageHeaderFooter", "0")
            End Get
        End Property
        Public ReadOnly Property TextColumns As TextColumns
            Get
                Return New TextColumns(Me, els.Select(Function(e) If(e Is Nothing, Nothing, e.Element("TextColumns"))).ToList())
            End Get
        End Property
    End Class

    Public Class TextColumns
        Private ReadOnly ps As PageSetup
        Private ReadOnly els As List(Of XElement)
        Friend Sub New(ByVal owner As PageSetup, ByVal e As List(Of XElement))
            ps = owner
            els = e
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Xp.Int(Xp.Common(els, "Count", "1"))
            End Get
        End Property
        Public ReadOnly Property LineBetween As Integer
            Get
                Return Xp.Int(Xp.Common(els, "LineBetween", "0"))
            End Get
        End Property
        Public ReadOnly Property EvenlySpaced As Integer
            Get
                Return Xp.Int(Xp.Common(els, "EvenlySpaced", "-1"))
            End Get
        End Property
        Public ReadOnly Property Spacing As Single
            Get
                Return Xp.Num(Xp.Common(els, "Spacing", "36"))
            End Get
        End Property
        ''' <summary>The file's width, else for even columns the text width shared out after the spacing.</summary>
        Public ReadOnly Property Width As Single
            Get
                Dim given As String = Xp.Common(els, "Width", "")
                If given <> "" Then Return Xp.Num(given)
                Dim parts() As Single = {ps.PageWidth, ps.LeftMargin, ps.RightMargin, ps.Gutter, Spacing, Count, EvenlySpaced}
                If parts.Any(Function(x) x = Xp.Undefined) OrElse EvenlySpaced = 0 Then Return Xp.Undefined
                Return (ps.PageWidth - ps.LeftMargin - ps.RightMargin - ps.Gutter - (Count - 1) * Spacing) / Count
            End Get
        End Property
    End Class

    Public Class Section
        Friend ReadOnly Doc As Document
        Friend ReadOnly E As XElement
        Private ReadOnly idx As Integer
        Private ReadOnly stories As New Dictionary(Of String, Story)

        Friend Sub New(ByVal d As Document, ByVal el As XElement, ByVal i As Integer)
            Doc = d
            E = el
            idx = i
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return idx
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(New List(Of XElement) From {E.Element("PageSetup")})
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Dim paras As List(Of Paragraph) = Doc.Main.Paras.Where(Function(p) p.SectionIndex = idx).ToList()
                Return New Range(Doc.Main, paras(0).Start, paras(paras.Count - 1).EndPos)
            End Get
        End Property

        Public ReadOnly Property Headers As HeadersFooters
            Get
                Return New HeadersFooters(Me, "Header")
            End Get
        End Property

        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return New HeadersFooters(Me, "Footer")
            End Get
        End Property

        ''' <summary>The page borders.</summary>
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New List(Of XElement) From {E}, True)
            End Get
        End Property

        Friend Function StoryOf(ByVal kind As String, ByVal index As Integer) As Story
            Dim key As String = kind & index
            If Not stories.ContainsKey(key) Then
                Dim el As XElement = E.Elements(kind).FirstOrDefault(Function(h) Xp.Int(Xp.Attr(h, "Index", "1")) = index)
                stories(key) = New Story(Doc, If(el Is Nothing, Enumerable.Empty(Of XElement)(), el.Elements("Paragraph")))
            End If
            Return stories(key)
        End Function
    End Class

    Public Class Sections
        Private ReadOnly list As List(Of Section)
        Friend Sub New(ByVal l As List(Of Section))
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Section
            Get
                ' An index outside 1 to Count fails with the .NET list's
                ' ArgumentOutOfRangeException, where Word raises a COM error saying the requested
                ' member of the collection does not exist.
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class HeadersFooters
        Private ReadOnly sec As Section
        Private ReadOnly kind As String
        Friend Sub New(ByVal s As Section, ByVal k As String)
            sec = s
            kind = k
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                Return New HeaderFooter(sec.StoryOf(kind, Index))
            End Get
        End Property
    End Class

    Public Class HeaderFooter
        Private ReadOnly st As Story
        Friend Sub New(ByVal s As Story)
            st = s
        End Sub
        Public ReadOnly Property Range As Range
            Get
                Return New Range(st, 0, st.Text.Length)
            End Get
        End Property
    End Class

    Public Class Table
        Friend ReadOnly E As XElement
        Private ReadOnly rowsList As New List(Of List(Of Cell))
        Private ReadOnly doc As Document

        ''' <summary>Adds the cells' paragraphs to the main story in reading order.</summary>
        Friend Sub New(ByVal d As Document, ByVal el As XElement, ByVal sectionIndex As Integer)
            doc = d
            E = el
            For Each rowEl As XElement In el.Elements("Row")
                Dim cells As New List(Of Cell)
                For Each cellEl As XElement In rowEl.Elements("Cell")
                    Dim c As New Cell(rowEl, cellEl)
                    If Not cellEl.Elements("Paragraph").Any() Then cellEl.Add(New XElement("Paragraph"))
                    For Each p As XElement In cellEl.Elements("Paragraph")
                        Dim para As Paragraph = d.Main.Add(p, sectionIndex)
                        para.Cell = c
                        c.Paras.Add(para)
                    Next
                    cells.Add(c)
                Next
                rowsList.Add(cells)
            Next
        End Sub

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return rowsList(Row - 1)(Column - 1)
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(E, rowsList)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(E, rowsList)
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Dim first As Cell = rowsList(0)(0)
                Dim lastRow As List(Of Cell) = rowsList(rowsList.Count - 1)
                Dim last As Cell = lastRow(lastRow.Count - 1)
                Return New Range(doc.Main, first.Paras(0).Start, last.Paras(last.Paras.Count - 1).EndPos)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New List(Of XElement) From {E}, True)
            End Get
        End Property

        Public ReadOnly Property Style As Object
            Get
                Return Xp.Attr(E, "Style", "")
            End Get
        End Property
    End Class

    Public Class Tables
        Private ReadOnly list As List(Of Table)
        Friend Sub New(ByVal l As List(Of Table))
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Table
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Cell
        Friend ReadOnly E As XElement
        Private ReadOnly rowEl As XElement
        Friend ReadOnly Paras As New List(Of Paragraph)

        Friend Sub New(ByVal r As XElement, ByVal el As XElement)
            rowEl = r
            E = el
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Paras(0).Story, Paras(0).Start, Paras(Paras.Count - 1).EndPos)
            End Get
        End Property

        Public ReadOnly Property Width As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Width", "85"))
            End Get
        End Property

        ''' <summary>The height of the cell's row.</summary>
        Public ReadOnly Property Height As Single
            Get
                Return Xp.Num(Xp.Attr(rowEl, "Height", "0"))
            End Get
        End Property

        Public ReadOnly Property VerticalAlignment As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "VerticalAlignment", "0"))
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(New List(Of XElement) From {E.Element("Shading")})
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(New List(Of XElement) From {E}, True)
            End Get
        End Property
    End Class

    Public Class Cells
        Private ReadOnly list As List(Of Cell)
        Friend Sub New(ByVal l As List(Of Cell))
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Public ReadOnly Property VerticalAlignment As Integer
            Get
                Return Xp.Int(Xp.Common(list.Select(Function(c) c.E), "VerticalAlignment", "0"))
            End Get
        End Property
    End Class

    Public Class Row
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Height As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Height", "0"))
            End Get
        End Property
    End Class

    Public Class Rows
        Private ReadOnly tableEl As XElement
        Private ReadOnly list As List(Of List(Of Cell))
        Friend Sub New(ByVal t As XElement, ByVal l As List(Of List(Of Cell)))
            tableEl = t
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Public ReadOnly Property Alignment As Integer
            Get
                Return Xp.Int(Xp.Attr(tableEl.Element("Rows"), "Alignment", "0"))
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                Return New Row(tableEl.Elements("Row")(Index - 1))
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly cells As List(Of Cell)
        Friend Sub New(ByVal c As List(Of Cell))
            cells = c
        End Sub
        ''' <summary>Word cannot give one width for a column whose cells differ in width.</summary>
        Public ReadOnly Property Width As Single
            Get
                Dim w As String = Xp.CommonOf(cells, Function(c) If(c Is Nothing, "85", c.Width.ToString(Xp.Inv)))
                If w Is Nothing Then Throw New InvalidOperationException("The column's cells differ in width.")
                Return Xp.Num(w)
            End Get
        End Property
    End Class

    Public Class Columns
        Private ReadOnly tableEl As XElement
        Private ReadOnly list As List(Of List(Of Cell))
        Friend Sub New(ByVal t As XElement, ByVal l As List(Of List(Of Cell)))
            tableEl = t
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Max(Function(r) r.Count)
            End Get
        End Property
        Public ReadOnly Property PreferredWidthType As Integer
            Get
                Return Xp.Int(Xp.Attr(tableEl.Element("Columns"), "PreferredWidthType", "1"))
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Column
            Get
                Return New Column(list.Where(Function(r) r.Count >= Index).Select(Function(r) r(Index - 1)).ToList())
            End Get
        End Property
    End Class

    Public Class Shapes
        Private ReadOnly doc As Document
        Private ReadOnly list As List(Of XElement)
        Friend Sub New(ByVal d As Document, ByVal l As List(Of XElement))
            doc = d
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Object) As Shape
            Get
                ' Word's Shapes.Item also takes a shape's name as the index. Here CInt turns any
                ' index into a number, so a name that is not numeric fails with a cast exception
                ' instead of finding the shape.
                Return New Shape(doc, list(CInt(Index) - 1))
            End Get
        End Property
    End Class

    Public Class Shape
        Private ReadOnly doc As Document
        Private ReadOnly E As XElement
        Friend Sub New(ByVal d As Document, ByVal el As XElement)
            doc = d
            E = el
        End Sub

        ''' <summary>The part of the shape that the file holds; a shape without it has no such part.</summary>
        Private Function Part(ByVal name As String) As XElement
            Dim p As XElement = E.Element(name)
            If p Is Nothing Then Throw New InvalidOperationException("The shape has no " & name & ".")
            Return p
        End Function

        Public ReadOnly Property Name As String
            Get
                Return Xp.Attr(E, "Name", "")
            End Get
        End Property
        Public ReadOnly Property Type As MsoShapeType
            Get
                Return CType(Xp.Int(Xp.Attr(E, "Type", "1")), MsoShapeType)
            End Get
        End Property
        Public ReadOnly Property AutoShapeType As MsoAutoShapeType
            Get
                Return CType(Xp.Int(Xp.Attr(E, "AutoShapeType", "1")), MsoAutoShapeType)
            End Get
        End Property
        Public ReadOnly Property Left As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Left", "0"))
            End Get
        End Property
        Public ReadOnly Property Top As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Top", "0"))
            End Get
        End Property
        Public ReadOnly Property Width As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Width", "0"))
            End Get
        End Property
        Public ReadOnly Property Height As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Height", "0"))
            End Get
        End Property
        Public ReadOnly Property RelativeHorizontalPosition As WdRelativeHorizontalPosition
            Get
                Return CType(Xp.Int(Xp.Attr(E, "RelativeHorizontalPosition", "2")), WdRelativeHorizontalPosition)
            End Get
        End Property
        Public ReadOnly Property RelativeVerticalPosition As WdRelativeVerticalPosition
            Get
                Return CType(Xp.Int(Xp.Attr(E, "RelativeVerticalPosition", "2")), WdRelativeVerticalPosition)
            End Get
        End Property
        Public ReadOnly Property WrapFormat As WrapFormat
            Get
                Return New WrapFormat(E.Element("WrapFormat"))
            End Get
        End Property
        Public ReadOnly Property Line As LineFormat
            Get
                Return New LineFormat(E.Element("Line"))
            End Get
        End Property
        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat(E.Element("Fill"))
            End Get
        End Property
        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(doc, Part("TextFrame"))
            End Get
        End Property
        Public ReadOnly Property TextEffect As TextEffectFormat
            Get
                Return New TextEffectFormat(Part("TextEffect"))
            End Get
        End Property
        Public ReadOnly Property PictureFormat As PictureFormat
            Get
                Return New PictureFormat(Part("PictureFormat"))
            End Get
        End Property
        Public ReadOnly Property LinkFormat As LinkFormat
            Get
                Return New LinkFormat(Part("LinkFormat"))
            End Get
        End Property
    End Class

    Public Class WrapFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Type As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "Type", "3"))
            End Get
        End Property
    End Class

    Public Class ColorFormat
        Private ReadOnly rgbValue As Integer
        Friend Sub New(ByVal v As Integer)
            rgbValue = v
        End Sub
        Public ReadOnly Property RGB As Integer
            Get
                Return rgbValue
            End Get
        End Property
    End Class

    Public Class LineFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property DashStyle As MsoLineDashStyle
            Get
                Return CType(Xp.Int(Xp.Attr(E, "DashStyle", "1")), MsoLineDashStyle)
            End Get
        End Property
        Public ReadOnly Property Style As MsoLineStyle
            Get
                Return CType(Xp.Int(Xp.Attr(E, "Style", "1")), MsoLineStyle)
            End Get
        End Property
        Public ReadOnly Property Weight As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Weight", "0.75"))
            End Get
        End Property
        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(Xp.Int(Xp.Attr(E, "ForeColor", "0")))
            End Get
        End Property
        Public ReadOnly Property BackColor As ColorFormat
            Get
                Return New ColorFormat(Xp.Int(Xp.Attr(E, "BackColor", "16777215")))
            End Get
        End Property
    End Class

    Public Class FillFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(Xp.Int(Xp.Attr(E, "ForeColor", "16777215")))
            End Get
        End Property
    End Class

    Public Class TextFrame
        Private ReadOnly E As XElement
        Private ReadOnly st As Story
        Friend Sub New(ByVal d As Document, ByVal el As XElement)
            E = el
            st = New Story(d, el.Elements("Paragraph"))
        End Sub
        Public ReadOnly Property Orientation As MsoTextOrientation
            Get
                Return CType(Xp.Int(Xp.Attr(E, "Orientation", "1")), MsoTextOrientation)
            End Get
        End Property
        Public ReadOnly Property TextRange As Range
            Get
                Return New Range(st, 0, st.Text.Length)
            End Get
        End Property
    End Class

    Public Class TextEffectFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Text As String
            Get
                Return Xp.Attr(E, "Text", "")
            End Get
        End Property
        Public ReadOnly Property FontName As String
            Get
                Return Xp.Attr(E, "FontName", "")
            End Get
        End Property
        Public ReadOnly Property FontSize As Single
            Get
                Return Xp.Num(Xp.Attr(E, "FontSize", "36"))
            End Get
        End Property
        Public ReadOnly Property FontBold As MsoTriState
            Get
                Return CType(Xp.Int(Xp.Attr(E, "FontBold", "0")), MsoTriState)
            End Get
        End Property
        Public ReadOnly Property PresetTextEffect As MsoPresetTextEffect
            Get
                Return CType(Xp.Int(Xp.Attr(E, "PresetTextEffect", "0")), MsoPresetTextEffect)
            End Get
        End Property
    End Class

    Public Class PictureFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property ColorType As MsoPictureColorType
            Get
                Return CType(Xp.Int(Xp.Attr(E, "ColorType", "1")), MsoPictureColorType)
            End Get
        End Property
        Public ReadOnly Property Brightness As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Brightness", "0.5"))
            End Get
        End Property
        Public ReadOnly Property Contrast As Single
            Get
                Return Xp.Num(Xp.Attr(E, "Contrast", "0.5"))
            End Get
        End Property
    End Class

    Public Class LinkFormat
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property SourceName As String
            Get
                Return Xp.Attr(E, "SourceName", "")
            End Get
        End Property
    End Class

    Public Class InlineShape
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Type As WdInlineShapeType
            Get
                Return CType(Xp.Int(Xp.Attr(E, "Type", "3")), WdInlineShapeType)
            End Get
        End Property
        Public ReadOnly Property LinkFormat As LinkFormat
            Get
                If E.Element("LinkFormat") Is Nothing Then Throw New InvalidOperationException("The picture is not linked.")
                Return New LinkFormat(E.Element("LinkFormat"))
            End Get
        End Property
    End Class

    Public Class InlineShapes
        Private ReadOnly list As List(Of XElement)
        Friend Sub New(ByVal l As List(Of XElement))
            list = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As InlineShape
            Get
                Return New InlineShape(list(Index - 1))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly doc As Document
        Friend ReadOnly E As XElement
        Friend Sub New(ByVal d As Document, ByVal el As XElement)
            doc = d
            E = el
        End Sub
        ''' <summary>The field code as a range over its own text.</summary>
        Public ReadOnly Property Code As Range
            Get
                Dim codeText As String = Xp.Attr(E, "Code", "")
                ' Word's Field.Code is a range inside the document itself. Here the code text is
                ' copied into a separate one-paragraph story made for each call. Changes to that
                ' range never reach the field, and positions in it start at zero rather than at
                ' the field's place in the document.
                Dim st As New Story(doc, {New XElement("Paragraph", New XElement("Run", codeText))})
                Return New Range(st, 0, codeText.Length)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly list As List(Of Field)
        Friend Sub New(ByVal d As Document, ByVal l As List(Of XElement))
            list = l.Select(Function(e) New Field(d, e)).ToList()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Field
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class MailMerge
        Private ReadOnly doc As Document
        Private ReadOnly E As XElement
        Friend Sub New(ByVal d As Document)
            doc = d
            E = d.Root.Element("MailMerge")
        End Sub
        Public ReadOnly Property MainDocumentType As WdMailMergeMainDocType
            Get
                Return CType(Xp.Int(Xp.Attr(E, "MainDocumentType", If(E Is Nothing, "-1", "0"))), WdMailMergeMainDocType)
            End Get
        End Property
        Public ReadOnly Property Destination As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "Destination", "0"))
            End Get
        End Property
        Public ReadOnly Property DataSource As MailMergeDataSource
            Get
                Return New MailMergeDataSource(If(E Is Nothing, Nothing, E.Element("DataSource")))
            End Get
        End Property
        ''' <summary>The mail merge fields of the main text: those whose code starts with a merge keyword.</summary>
        Public ReadOnly Property Fields As Fields
            Get
                Dim keys() As String = {"MERGEFIELD", "NEXT", "NEXTIF", "SKIPIF", "MERGEREC", "MERGESEQ"}
                Return New Fields(doc, doc.Root.Elements("Field").Where(
                    Function(f) keys.Contains(Xp.Attr(f, "Code", "").Trim().Split(" "c)(0).ToUpperInvariant())).ToList())
            End Get
        End Property
    End Class

    Public Class MailMergeDataSource
        Private ReadOnly E As XElement
        Friend Sub New(ByVal el As XElement)
            E = el
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return Xp.Attr(E, "Name", "")
            End Get
        End Property
        Public ReadOnly Property ConnectString As String
            Get
                Return Xp.Attr(E, "ConnectString", "")
            End Get
        End Property
        Public ReadOnly Property HeaderSourceType As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "HeaderSourceType", "1"))
            End Get
        End Property
        Public ReadOnly Property LastRecord As Integer
            Get
                Return Xp.Int(Xp.Attr(E, "LastRecord", "0"))
            End Get
        End Property
    End Class

End Namespace
