' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): chart sheets, their titles, axes, series and data labels.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A chart sheet. A part that the chart lacks in the file (title, axis, axis title, data labels)
    ''' raises when it is asked for, as Excel raises for a chart without it.
    ''' </summary>
    Public Class Chart
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Attr("Name", "")
            End Get
        End Property

        Public ReadOnly Property ChartType As XlChartType
            Get
                Return CType(Attr("ChartType", CInt(XlChartType.xlColumnClustered)), XlChartType)
            End Get
        End Property

        Public ReadOnly Property HasLegend As Boolean
            Get
                Return Attr("HasLegend", True)
            End Get
        End Property

        ''' <summary>1 by rows, 2 by columns.</summary>
        Public ReadOnly Property PlotBy As Integer
            Get
                Return Attr("PlotBy", 2)
            End Get
        End Property

        Public ReadOnly Property ChartTitle As ChartTitle
            Get
                Return New ChartTitle(Part("ChartTitle"))
            End Get
        End Property

        Public ReadOnly Property ChartArea As ChartArea
            Get
                Return New ChartArea(If(El.Element("ChartArea"), New XElement("ChartArea")))
            End Get
        End Property

        ''' <summary>Without a type, all the axes; with one, that axis of the group.</summary>
        Public Function Axes(Optional ByVal Type As Object = Nothing, Optional ByVal AxisGroup As XlAxisGroup = XlAxisGroup.xlPrimary) As Object
            If Type Is Nothing Then Return New Axes(El)
            Return New Axes(El).Item(CType(Type, XlAxisType), AxisGroup)
        End Function

        Public Function SeriesCollection(Optional ByVal Index As Object = Nothing) As Object
            If Index Is Nothing Then Return New SeriesCollection(El)
            Return New SeriesCollection(El).Item(Index)
        End Function
    End Class

    ''' <summary>Text with a font, a border and a shadow: the chart title and the axis titles.</summary>
    Public Class ChartTitle
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        ''' <summary>
        ''' This is read-only here, like every property of these chart classes. Excel also lets a
        ''' title's text and its other formats be set.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                Return Attr("Text", "")
            End Get
        End Property

        ''' <summary>
        ''' Characters comes back with the title's own font whatever start and length are given,
        ''' whereas in Excel one run of characters can be formatted differently from the rest of the
        ''' title.
        ''' </summary>
        Public ReadOnly Property Characters(Optional ByVal Start As Object = Nothing, Optional ByVal Length As Object = Nothing) As Characters
            Get
                Dim t As String = Text
                If Start IsNot Nothing Then t = Mid(t, CInt(Start))
                If Length IsNot Nothing Then t = Left(t, CInt(Length))
                Return New Characters(t, Font)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return Font.FromElement(El.Element("Font"))
            End Get
        End Property

        Public ReadOnly Property Border As Border
            Get
                Dim b As XElement = El.Element("Border")
                Return New Border(Function(n, d) Conv(AttrOf(b, n), d))
            End Get
        End Property

        Public ReadOnly Property Shadow As Boolean
            Get
                Return Attr("Shadow", False)
            End Get
        End Property

        Public ReadOnly Property HorizontalAlignment As Object
            Get
                Return Attr("HorizontalAlignment", CInt(XlHAlign.xlHAlignCenter))
            End Get
        End Property

        Public ReadOnly Property VerticalAlignment As Object
            Get
                Return Attr("VerticalAlignment", CInt(XlVAlign.xlVAlignCenter))
            End Get
        End Property

        ''' <summary>Degrees, or one of XlOrientation.</summary>
        Public ReadOnly Property Orientation As Object
            Get
                Return Attr("Orientation", CInt(XlOrientation.xlHorizontal))
            End Get
        End Property
    End Class

    Public Class AxisTitle
        Inherits ChartTitle

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub
    End Class

    ''' <summary>
    ''' This holds only Text and Font, whereas Excel's Characters also has Caption, Count, Insert
    ''' and Delete.
    ''' </summary>
    Public Class Characters
        Private ReadOnly myText As String
        Private ReadOnly myFont As Font

        Friend Sub New(ByVal text As String, ByVal font As Font)
            myText = text
            myFont = font
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return myText
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return myFont
            End Get
        End Property
    End Class

    Public Class ChartArea
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Fill As ChartFillFormat
            Get
                Return New ChartFillFormat(If(El.Element("Fill"), New XElement("Fill")))
            End Get
        End Property
    End Class

    Public Class ChartFillFormat
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Type As Microsoft.Office.Core.MsoFillType
            Get
                Return CType(Attr("Type", CInt(Microsoft.Office.Core.MsoFillType.msoFillSolid)), Microsoft.Office.Core.MsoFillType)
            End Get
        End Property

        ''' <summary>-1 shown, 0 hidden.</summary>
        Public ReadOnly Property Visible As Integer
            Get
                Return Attr("Visible", -1)
            End Get
        End Property
    End Class

    ''' <summary>The axes of a chart, each found by its type and group (Axis Type="2" AxisGroup="1").</summary>
    Public Class Axes
        Private ReadOnly chart As XElement

        Friend Sub New(ByVal chart As XElement)
            Me.chart = chart
        End Sub

        Default Public ReadOnly Property Item(ByVal Type As XlAxisType, Optional ByVal AxisGroup As XlAxisGroup = XlAxisGroup.xlPrimary) As Axis
            Get
                Return New Axis(chart.Elements("Axis").First(Function(x) XlNode.Conv(XlNode.AttrOf(x, "Type"), 0) = Type AndAlso
                                                                  XlNode.Conv(XlNode.AttrOf(x, "AxisGroup"), CInt(XlAxisGroup.xlPrimary)) = AxisGroup))
            End Get
        End Property
    End Class

    Public Class Axis
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property AxisTitle As AxisTitle
            Get
                Return New AxisTitle(Part("AxisTitle"))
            End Get
        End Property

        Public ReadOnly Property MinimumScale As Double
            Get
                Return Attr("MinimumScale", 0.0)
            End Get
        End Property

        Public ReadOnly Property MaximumScale As Double
            Get
                Return Attr("MaximumScale", 100.0)
            End Get
        End Property

        Public ReadOnly Property MajorUnit As Double
            Get
                Return Attr("MajorUnit", 20.0)
            End Get
        End Property

        Public ReadOnly Property MinorUnit As Double
            Get
                Return Attr("MinorUnit", 4.0)
            End Get
        End Property

        Public ReadOnly Property HasMajorGridlines As Boolean
            Get
                Return Attr("HasMajorGridlines", False)
            End Get
        End Property

        Public ReadOnly Property TickLabels As TickLabels
            Get
                Return New TickLabels(If(El.Element("TickLabels"), New XElement("TickLabels")))
            End Get
        End Property
    End Class

    Public Class TickLabels
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return Font.FromElement(El.Element("Font"))
            End Get
        End Property
    End Class

    ''' <summary>The series of a chart, by 1-based position or by name.</summary>
    Public Class SeriesCollection
        Private ReadOnly chart As XElement

        Friend Sub New(ByVal chart As XElement)
            Me.chart = chart
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return chart.Elements("Series").Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Series
            Get
                Dim all As List(Of XElement) = chart.Elements("Series").ToList()
                If TypeOf Index Is String Then Return New Series(all.First(Function(s) XlNode.AttrOf(s, "Name") = CStr(Index)))
                Return New Series(all(CInt(Index) - 1))
            End Get
        End Property
    End Class

    Public Class Series
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Attr("Name", "")
            End Get
        End Property

        ''' <summary>The SERIES formula: =SERIES(name,categories,values,order).</summary>
        Public ReadOnly Property Formula As String
            Get
                Return Attr("Formula", "")
            End Get
        End Property

        ''' <summary>
        ''' Index is ignored, so the whole DataLabels set comes back. Excel returns the single
        ''' DataLabel of that point when an index is given.
        ''' </summary>
        Public Function DataLabels(Optional ByVal Index As Object = Nothing) As Object
            Return New DataLabels(Part("DataLabels"))
        End Function

        ''' <summary>Shows the data labels; only the value kind is kept.</summary>
        Public Function ApplyDataLabels(Optional ByVal Type As XlDataLabelsType = XlDataLabelsType.xlDataLabelsShowValue) As Object
            ' Only Type is accepted here. Excel's ApplyDataLabels also takes optional LegendKey,
            ' AutoText and HasLeaderLines arguments and the Show switches, none of which exist
            ' here.
            If El.Element("DataLabels") Is Nothing Then El.Add(New XElement("DataLabels"))
            El.Element("DataLabels").SetAttributeValue("ShowValue", Type = XlDataLabelsType.xlDataLabelsShowValue)
            Return True
        End Function
    End Class

    Public Class DataLabels
        Inherits XlNode

        Friend Sub New(ByVal el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property ShowValue As Boolean
            Get
                Return Attr("ShowValue", False)
            End Get
        End Property

        Public ReadOnly Property ShowPercentage As Boolean
            Get
                Return Attr("ShowPercentage", False)
            End Get
        End Property

        Public ReadOnly Property ShowCategoryName As Boolean
            Get
                Return Attr("ShowCategoryName", False)
            End Get
        End Property

        Public ReadOnly Property NumberFormatLocal As Object
            Get
                Return Attr("NumberFormatLocal", "G/通用格式")
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return Font.FromElement(El.Element("Font"))
            End Get
        End Property
    End Class

    Public Enum XlAxisType
        xlCategory = 1
        xlValue = 2
        xlSeriesAxis = 3
    End Enum

    Public Enum XlAxisGroup
        xlPrimary = 1
        xlSecondary = 2
    End Enum

    Public Enum XlDataLabelsType
        ''' <summary>
        ''' Only the show-value kind is defined here. Excel's enumeration also has kinds such as
        ''' none, percent and label.
        ''' </summary>
        xlDataLabelsShowValue = 2
    End Enum

    Public Enum XlChartType
        xlArea = 1
        xlLine = 4
        xlPie = 5
        xlBubble = 15
        xlColumnClustered = 51
        xlColumnStacked = 52
        xlColumnStacked100 = 53
        xl3DColumnClustered = 54
        xl3DColumnStacked = 55
        xl3DColumnStacked100 = 56
        xlBarClustered = 57
        xlBarStacked = 58
        xlBarStacked100 = 59
        xl3DBarClustered = 60
        xl3DBarStacked = 61
        xl3DBarStacked100 = 62
        xlLineStacked = 63
        xlLineStacked100 = 64
        xlLineMarkers = 65
        xlLineMarkersStacked = 66
        xlLineMarkersStacked100 = 67
        xlPieOfPie = 68
        xlPieExploded = 69
        xl3DPieExploded = 70
        xlBarOfPie = 71
        xlXYScatterSmooth = 72
        xlXYScatterSmoothNoMarkers = 73
        xlXYScatterLines = 74
        xlXYScatterLinesNoMarkers = 75
        xlAreaStacked = 76
        xlAreaStacked100 = 77
        xl3DAreaStacked = 78
        xl3DAreaStacked100 = 79
        xlDoughnutExploded = 80
        xlRadarMarkers = 81
        xlRadarFilled = 82
        xlSurface = 83
        xlSurfaceWireframe = 84
        xlSurfaceTopView = 85
        xlSurfaceTopViewWireframe = 86
        xlBubble3DEffect = 87
        xlStockHLC = 88
        xlStockOHLC = 89
        xlStockVHLC = 90
        xlStockVOHLC = 91
        xlCylinderColClustered = 92
        xlCylinderColStacked = 93
        xlCylinderColStacked100 = 94
        xlCylinderBarClustered = 95
        xlCylinderBarStacked = 96
        xlCylinderBarStacked100 = 97
        xlCylinderCol = 98
        xlConeColClustered = 99
        xlConeColStacked = 100
        xlConeColStacked100 = 101
        xlConeBarClustered = 102
        xlConeBarStacked = 103
        xlConeBarStacked100 = 104
        xlConeCol = 105
        xlPyramidColClustered = 106
        xlPyramidColStacked = 107
        xlPyramidColStacked100 = 108
        xlPyramidBarClustered = 109
        xlPyramidBarStacked = 110
        xlPyramidBarStacked100 = 111
        xlPyramidCol = 112
        xl3DArea = -4098
        xl3DColumn = -4100
        xl3DLine = -4101
        xl3DPie = -4102
        xlDoughnut = -4120
        xlRadar = -4151
        xlXYScatter = -4169
    End Enum
End Namespace

Namespace Microsoft.Office.Core
    ''' <summary>Fill kinds of a chart area (an Office type that the Excel stand-in carries for its own use).</summary>
    Public Enum MsoFillType
        msoFillMixed = -2
        msoFillSolid = 1
        msoFillPatterned = 2
        msoFillGradient = 3
        msoFillTextured = 4
        msoFillBackground = 5
        msoFillPicture = 6
    End Enum
End Namespace
