' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): worksheets, ranges and their formats, page setup, pivot tables.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A rectangle of cells, 1-based. A whole column ("B:D") spans every row and a whole row ("3:5")
    ''' every column.
    ''' </summary>
    Friend Structure Area
        ''' <summary>
        ''' The grid stops at 65536 rows and 256 columns, the limits of the older .xls format.
        ''' Workbooks in the newer format have 1048576 rows and 16384 columns, so a whole column or
        ''' whole row ends sooner here than in such a workbook.
        ''' </summary>
        Friend Const MaxRow As Integer = 65536
        Friend Const MaxCol As Integer = 256
        Friend r1, c1, r2, c2 As Integer

        Friend Sub New(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Me.r1 = Math.Min(r1, r2) : Me.r2 = Math.Max(r1, r2)
            Me.c1 = Math.Min(c1, c2) : Me.c2 = Math.Max(c1, c2)
        End Sub

        Friend Shared Function Parse(ByVal address As String) As Area
            Dim parts() As String = address.Replace("$", "").ToUpperInvariant().Split(":"c)
            Dim a As Area = Corner(parts(0), True)
            Dim b As Area = Corner(parts(parts.Length - 1), False)
            Return New Area(a.r1, a.c1, b.r1, b.c1)
        End Function

        ' "B7" is one cell; "B" alone is the first or last row of column B, "7" alone the first or last column of row 7.
        Private Shared Function Corner(ByVal s As String, ByVal first As Boolean) As Area
            Dim col As Integer = 0, i As Integer = 0
            Do While i < s.Length AndAlso Char.IsLetter(s(i))
                col = col * 26 + AscW(s(i)) - 64
                i += 1
            Loop
            Dim row As Integer = If(i < s.Length, Integer.Parse(s.Substring(i)), 0)
            If (i < s.Length AndAlso row < 1) OrElse (i = 0 AndAlso row = 0) Then Throw New ArgumentException("Bad address: " & s)
            If col = 0 Then col = If(first, 1, MaxCol)
            If row = 0 Then row = If(first, 1, MaxRow)
            Return New Area(row, col, row, col)
        End Function

        Friend Function Covers(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= r1 AndAlso r <= r2 AndAlso c >= c1 AndAlso c <= c2
        End Function
    End Structure

    Public Class Worksheet
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Attr("Name", "")
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(If(El.Element("PageSetup"), New XElement("PageSetup")))
            End Get
        End Property

        ''' <summary>
        ''' Only address text works here, since each argument goes through ToString and Area.Parse,
        ''' so a Range object or a defined name fails to parse; Excel also accepts Range objects for
        ''' Cell1 and Cell2, and names.
        ''' </summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a As Area = Area.Parse(Cell1.ToString)
                If Cell2 IsNot Nothing Then
                    Dim b As Area = Area.Parse(Cell2.ToString)
                    a = New Area(Math.Min(a.r1, b.r1), Math.Min(a.c1, b.c1), Math.Max(a.r2, b.r2), Math.Max(a.c2, b.c2))
                End If
                Return New Range(El, a, False)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(El, New Area(1, 1, Area.MaxRow, Area.MaxCol), False)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(El, New Area(1, 1, Area.MaxRow, Area.MaxCol), True)
            End Get
        End Property

        Public ReadOnly Property Names As Names
            Get
                Return New Names(El)
            End Get
        End Property

        ''' <summary>
        ''' Empty here, so nothing changes, whereas Excel makes this sheet the active one.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    ''' <summary>
    ''' A range reads each property cell by cell: a cell takes the value of the last Range element of
    ''' the file that covers it and sets that property. When the cells disagree the range gives
    ''' DBNull, as Excel gives Null for a mixed range.
    ''' </summary>
    Public Class Range
        Private ReadOnly sheet As XElement
        Private ReadOnly a As Area
        Private ReadOnly isRows As Boolean

        Friend Sub New(ByVal sheet As XElement, ByVal a As Area, ByVal isRows As Boolean)
            Me.sheet = sheet
            Me.a = a
            Me.isRows = isRows
        End Sub

        ''' <summary>Rows(i) is the i-th row; Cells(r, c) the cell at row r, column c of the range.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer = a.r1 + CInt(RowIndex) - 1
                If ColumnIndex Is Nothing AndAlso isRows Then Return New Range(sheet, New Area(r, 1, r, Area.MaxCol), False)
                ' With one index on a range that is not Rows, this steps down the first column, so
                ' Item(2) of A1:C3 is A2. Excel counts across each row first and gives B1.
                Dim c As Integer = a.c1 + CInt(If(ColumnIndex, 1)) - 1
                Return New Range(sheet, New Area(r, c, r, c), False)
            End Get
        End Property

        Private Function Defs() As IEnumerable(Of KeyValuePair(Of Area, XElement))
            Return sheet.Elements("Range").Select(Function(e) New KeyValuePair(Of Area, XElement)(Area.Parse(e.Attribute("Address").Value), e))
        End Function

        Private Function CellText(ByVal r As Integer, ByVal c As Integer, ByVal part As String, ByVal name As String) As String
            Dim found As String = Nothing
            For Each d In Defs()
                If d.Key.Covers(r, c) Then
                    Dim t As String = XlNode.AttrOf(If(part Is Nothing, d.Value, d.Value.Element(part)), name)
                    If t IsNot Nothing Then found = t
                End If
            Next
            Return found
        End Function

        Private Shared Function Common(ByVal values As IEnumerable(Of Object)) As Object
            Dim first As Object = Nothing, any As Boolean = False
            For Each v In values
                If Not any Then
                    first = v : any = True
                ElseIf Not Object.Equals(first, v) Then
                    Return DBNull.Value
                End If
            Next
            Return first
        End Function

        Private Function CellsOf() As IEnumerable(Of Integer())
            Return Enumerable.Range(a.r1, a.r2 - a.r1 + 1).SelectMany(Function(r) Enumerable.Range(a.c1, a.c2 - a.c1 + 1).Select(Function(c) New Integer() {r, c}))
        End Function

        Friend Function Prop(ByVal part As String, ByVal name As String, ByVal dflt As Object) As Object
            Return Common(CellsOf().Select(Function(rc) XlNode.Conv(CellText(rc(0), rc(1), part, name), dflt)))
        End Function

        ''' <summary>The constant or the formula's result that the file holds for the first cell; Nothing when empty.</summary>
        Public ReadOnly Property Value As Object
            Get
                ' Only the first cell is read, whereas Excel's Value gives a two-dimensional array
                ' for a range of several cells. Text that parses as a number comes back as Double,
                ' and any other text stays a String, where Excel would give Boolean or Date values
                ' for such cells.
                Dim t As String = CellText(a.r1, a.c1, Nothing, "Value")
                Dim d As Double
                If t IsNot Nothing AndAlso Double.TryParse(t, Globalization.NumberStyles.Float, XlNode.Inv, d) Then Return d
                Return t
            End Get
        End Property

        ''' <summary>The formula text of a formula cell, else the constant as text.</summary>
        Public ReadOnly Property Formula As Object
            Get
                ' Cells that differ give DBNull here, whereas Excel returns an array of each
                ' cell's formula for a range of several cells.
                Return Common(CellsOf().Select(Function(rc) CObj(If(CellText(rc(0), rc(1), Nothing, "Formula"), If(CellText(rc(0), rc(1), Nothing, "Value"), "")))))
            End Get
        End Property

        Public ReadOnly Property NumberFormatLocal As Object
            Get
                Return Prop(Nothing, "NumberFormatLocal", "G/通用格式")
            End Get
        End Property

        Public ReadOnly Property HorizontalAlignment As Object
            Get
                Return Prop(Nothing, "HorizontalAlignment", CInt(XlHAlign.xlHAlignGeneral))
            End Get
        End Property

        Public ReadOnly Property VerticalAlignment As Object
            Get
                Return Prop(Nothing, "VerticalAlignment", CInt(XlVAlign.xlVAlignBottom))
            End Get
        End Property

        ''' <summary>True when every cell lies in a merged area, False when none does.</summary>
        Public ReadOnly Property MergeCells As Object
            Get
                Return Prop(Nothing, "MergeCells", False)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Function(n, d) Prop("Font", n, d))
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        ''' <summary>Column widths and row heights are set on whole columns or rows, e.g. Address="B:D".</summary>
        Public ReadOnly Property ColumnWidth As Object
            Get
                Return Common(Enumerable.Range(a.c1, a.c2 - a.c1 + 1).Select(Function(c) XlNode.Conv(Line("ColumnWidth", Function(d) d.c1 <= c AndAlso c <= d.c2), 8.38)))
            End Get
        End Property

        Public ReadOnly Property RowHeight As Object
            Get
                Return Common(Enumerable.Range(a.r1, a.r2 - a.r1 + 1).Select(Function(r) XlNode.Conv(Line("RowHeight", Function(d) d.r1 <= r AndAlso r <= d.r2), 16.5)))
            End Get
        End Property

        ''' <summary>A manual page break above the range's first row (set on that row: Address="10:10" PageBreak="-4135").</summary>
        Public ReadOnly Property PageBreak As Object
            Get
                Return XlNode.Conv(Line("PageBreak", Function(d) d.r1 = a.r1), -4142)
            End Get
        End Property

        Private Function Line(ByVal name As String, ByVal covers As Func(Of Area, Boolean)) As String
            Dim found As String = Nothing
            For Each d In Defs()
                If covers(d.Key) AndAlso d.Value.Attribute(name) IsNot Nothing Then found = d.Value.Attribute(name).Value
            Next
            Return found
        End Function

        ''' <summary>The pivot table that holds the range's first cell.</summary>
        Public ReadOnly Property PivotTable As PivotTable
            Get
                Return New PivotTable(sheet.Elements("PivotTable").Last(Function(p) Area.Parse(p.Attribute("Address").Value).Covers(a.r1, a.c1)))
            End Get
        End Property

        ''' <summary>The pivot field whose items or label hold the range's first cell.</summary>
        Public ReadOnly Property PivotField As PivotField
            Get
                Return New PivotField(sheet.Elements("PivotTable").Elements("PivotField").Last(Function(p) Area.Parse(p.Attribute("Address").Value).Covers(a.r1, a.c1)))
            End Get
        End Property

        ''' <summary>
        ''' The line segments of one border of the range. A horizontal segment lies above row "at" in
        ''' column "pos"; a vertical one left of column "at" in row "pos". Indexes: 7 left, 8 top,
        ''' 9 bottom, 10 right edge, 11 inside vertical, 12 inside horizontal lines.
        ''' </summary>
        Friend Shared Function Segments(ByVal x As Area, ByVal index As Integer) As IEnumerable(Of Integer())
            Dim lines As IEnumerable(Of Integer)
            Select Case index
                Case 7 : lines = {x.c1}
                Case 10 : lines = {x.c2 + 1}
                Case 11 : lines = Enumerable.Range(x.c1 + 1, x.c2 - x.c1)
                Case 8 : lines = {x.r1}
                Case 9 : lines = {x.r2 + 1}
                Case 12 : lines = Enumerable.Range(x.r1 + 1, x.r2 - x.r1)
                ' The diagonal borders, index 5 down and 6 up, raise here, although Excel's
                ' Borders indexes them too.
                Case Else : Throw New ArgumentOutOfRangeException("Index")
            End Select
            Dim vertical As Boolean = (index = 7 OrElse index = 10 OrElse index = 11)
            Dim pos As IEnumerable(Of Integer) = If(vertical, Enumerable.Range(x.r1, x.r2 - x.r1 + 1), Enumerable.Range(x.c1, x.c2 - x.c1 + 1))
            Return lines.SelectMany(Function(l) pos.Select(Function(p) New Integer() {If(vertical, 1, 0), l, p}))
        End Function

        ''' <summary>One property of one border: the last Border element whose lines include each segment.</summary>
        Friend Function BorderProp(ByVal index As Integer, ByVal name As String, ByVal dflt As Object) As Object
            Dim drawn As New List(Of KeyValuePair(Of HashSet(Of String), String))
            For Each d In Defs()
                For Each b As XElement In d.Value.Elements("Border")
                    If b.Attribute(name) IsNot Nothing Then
                        Dim segs As New HashSet(Of String)(Segments(d.Key, CInt(b.Attribute("Index").Value)).Select(Function(s) String.Join(",", s)))
                        drawn.Add(New KeyValuePair(Of HashSet(Of String), String)(segs, b.Attribute(name).Value))
                    End If
                Next
            Next
            Dim mine As IEnumerable(Of Integer()) = Segments(a, index)
            If Not mine.Any() Then Return dflt
            Return Common(mine.Select(Function(s) XlNode.Conv(drawn.LastOrDefault(Function(k) k.Key.Contains(String.Join(",", s))).Value, dflt)))
        End Function
    End Class

    ''' <summary>Font of a cell range, a title or labels; reads its properties through the owner.</summary>
    Public Class Font
        Private ReadOnly read As Func(Of String, Object, Object)

        Friend Sub New(ByVal read As Func(Of String, Object, Object))
            Me.read = read
        End Sub

        Friend Shared Function FromElement(ByVal e As XElement) As Font
            Return New Font(Function(n, d) XlNode.Conv(XlNode.AttrOf(e, n), d))
        End Function

        Public ReadOnly Property Name As Object
            Get
                Return read("Name", "新細明體")
            End Get
        End Property

        Public ReadOnly Property Size As Object
            Get
                Return read("Size", 12.0)
            End Get
        End Property

        Public ReadOnly Property Bold As Object
            Get
                Return read("Bold", False)
            End Get
        End Property

        Public ReadOnly Property Italic As Object
            Get
                Return read("Italic", False)
            End Get
        End Property

        ''' <summary>Colour number red + green*256 + blue*65536; 0 is automatic.</summary>
        Public ReadOnly Property Color As Object
            Get
                Return read("Color", 0.0)
            End Get
        End Property

        Public ReadOnly Property Underline As Object
            Get
                Return read("Underline", CInt(XlUnderlineStyle.xlUnderlineStyleNone))
            End Get
        End Property
    End Class

    ''' <summary>Cell fill; no fill reads as white.</summary>
    Public Class Interior
        Private ReadOnly rng As Range

        Friend Sub New(ByVal rng As Range)
            Me.rng = rng
        End Sub

        Public ReadOnly Property Color As Object
            Get
                Return rng.Prop("Interior", "Color", 16777215.0)
            End Get
        End Property

        Public ReadOnly Property PatternColor As Object
            Get
                Return rng.Prop("Interior", "PatternColor", 0.0)
            End Get
        End Property
    End Class

    Public Class Borders
        Private ReadOnly rng As Range

        Friend Sub New(ByVal rng As Range)
            Me.rng = rng
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Border
            Get
                Return New Border(Function(n, d) rng.BorderProp(Index, n, d))
            End Get
        End Property
    End Class

    ''' <summary>A border line: LineStyle -4142 is none, Weight 2 thin, Color 0 automatic.</summary>
    Public Class Border
        Private ReadOnly read As Func(Of String, Object, Object)

        Friend Sub New(ByVal read As Func(Of String, Object, Object))
            Me.read = read
        End Sub

        Public ReadOnly Property LineStyle As Object
            Get
                Return read("LineStyle", -4142)
            End Get
        End Property

        Public ReadOnly Property Weight As Object
            Get
                Return read("Weight", 2)
            End Get
        End Property

        Public ReadOnly Property Color As Object
            Get
                Return read("Color", 0.0)
            End Get
        End Property
    End Class

    ''' <summary>Page setup of a sheet; margins are in points (72 to the inch).</summary>
    Public Class PageSetup
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property PaperSize As Integer
            Get
                Return Attr("PaperSize", 9)
            End Get
        End Property

        ''' <summary>1 portrait, 2 landscape.</summary>
        Public ReadOnly Property Orientation As Integer
            Get
                Return Attr("Orientation", 1)
            End Get
        End Property

        Public ReadOnly Property LeftMargin As Double
            Get
                Return Attr("LeftMargin", 54.0)
            End Get
        End Property

        Public ReadOnly Property RightMargin As Double
            Get
                Return Attr("RightMargin", 54.0)
            End Get
        End Property

        Public ReadOnly Property TopMargin As Double
            Get
                Return Attr("TopMargin", 72.0)
            End Get
        End Property

        Public ReadOnly Property BottomMargin As Double
            Get
                Return Attr("BottomMargin", 72.0)
            End Get
        End Property

        Public ReadOnly Property CenterHorizontally As Boolean
            Get
                Return Attr("CenterHorizontally", False)
            End Get
        End Property

        Public ReadOnly Property CenterVertically As Boolean
            Get
                Return Attr("CenterVertically", False)
            End Get
        End Property

        Public ReadOnly Property CenterHeader As String
            Get
                Return Attr("CenterHeader", "")
            End Get
        End Property

        Public ReadOnly Property CenterFooter As String
            Get
                Return Attr("CenterFooter", "")
            End Get
        End Property

        Public ReadOnly Property FitToPagesWide As Object
            Get
                Return Attr("FitToPagesWide", 1)
            End Get
        End Property

        Public ReadOnly Property FitToPagesTall As Object
            Get
                Return Attr("FitToPagesTall", 1)
            End Get
        End Property

        Public ReadOnly Property PrintTitleColumns As String
            Get
                Return Attr("PrintTitleColumns", "")
            End Get
        End Property

        Public ReadOnly Property PrintTitleRows As String
            Get
                Return Attr("PrintTitleRows", "")
            End Get
        End Property
    End Class

    ''' <summary>Defined names of a sheet, by 1-based position or by name.</summary>
    Public Class Names
        Private ReadOnly sheet As XElement

        Friend Sub New(ByVal sheet As XElement)
            Me.sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Name
            Get
                Dim all As List(Of XElement) = sheet.Elements("Name").ToList()
                If TypeOf Index Is String Then Return New Name(all.First(Function(n) XlNode.AttrOf(n, "Name") = CStr(Index)))
                Return New Name(all(CInt(Index) - 1))
            End Get
        End Property
    End Class

    Public Class Name
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property RefersToLocal As Object
            Get
                Return Attr("RefersToLocal", "")
            End Get
        End Property
    End Class

    Public Class PivotTable
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property SourceData As Object
            Get
                Return Attr("SourceData", "")
            End Get
        End Property

        Public ReadOnly Property NullString As String
            Get
                Return Attr("NullString", "")
            End Get
        End Property
    End Class

    Public Class PivotField
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Attr("Name", "")
            End Get
        End Property

        Public ReadOnly Property Orientation As XlPivotFieldOrientation
            Get
                Return CType(Attr("Orientation", CInt(XlPivotFieldOrientation.xlHidden)), XlPivotFieldOrientation)
            End Get
        End Property

        Public ReadOnly Property CurrentPageName As String
            Get
                Return Attr("CurrentPageName", "")
            End Get
        End Property

        Public ReadOnly Property CurrentPage As Object
            Get
                Return CurrentPageName
            End Get
        End Property

        Public ReadOnly Property Calculation As XlPivotFieldCalculation
            Get
                Return CType(Attr("Calculation", CInt(XlPivotFieldCalculation.xlNoAdditionalCalculation)), XlPivotFieldCalculation)
            End Get
        End Property

        Public ReadOnly Property [Function] As XlConsolidationFunction
            Get
                Return CType(Attr("Function", CInt(XlConsolidationFunction.xlSum)), XlConsolidationFunction)
            End Get
        End Property
    End Class

    Public Enum XlPivotFieldOrientation
        xlHidden = 0
        xlRowField = 1
        xlColumnField = 2
        xlPageField = 3
        xlDataField = 4
    End Enum

    Public Enum XlPivotFieldCalculation
        xlNoAdditionalCalculation = -4143
        xlDifferenceFrom = 2
        xlPercentOf = 3
        xlPercentDifferenceFrom = 4
        xlRunningTotal = 5
        xlPercentOfRow = 6
        xlPercentOfColumn = 7
        xlPercentOfTotal = 8
        xlIndex = 9
    End Enum

    Public Enum XlConsolidationFunction
        xlAverage = -4106
        xlCount = -4112
        xlMax = -4136
        xlMin = -4139
        xlSum = -4157
    End Enum
End Namespace
