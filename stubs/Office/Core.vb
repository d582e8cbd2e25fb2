' Stand-in for Office's shared object model (Microsoft.Office.Core): only the enums that the Word
' stand-in and the program's files use. The numbers are those that the callers' Select Case blocks test.
Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

    Public Enum MsoPictureColorType
        msoPictureMixed = -2
        msoPictureAutomatic = 1
        msoPictureGrayscale = 2
        msoPictureBlackAndWhite = 3
        msoPictureWatermark = 4
    End Enum

    ''' <summary>
    ''' Office names more shape types than appear here. Values between the named ones, such as 2 for
    ''' a callout or 5 for a freeform, are nameless members of this enum.
    ''' </summary>
    Public Enum MsoShapeType
        msoShapeTypeMixed = -2
        msoAutoShape = 1
        msoGroup = 6
        msoLine = 9
        msoLinkedPicture = 11
        msoPicture = 13
        msoTextEffect = 15
        msoTextBox = 17
    End Enum

    Public Enum MsoAutoShapeType
        msoShapeMixed = -2
        msoShapeRectangle = 1
        msoShapeRoundedRectangle = 5
        msoShapeIsoscelesTriangle = 7
        msoShapeOval = 9
        msoShapeNotPrimitive = 138
    End Enum

    Public Enum MsoLineDashStyle
        msoLineDashStyleMixed = -2
        msoLineSolid = 1
        msoLineSquareDot = 2
        msoLineRoundDot = 3
        msoLineDash = 4
        msoLineDashDot = 5
        msoLineDashDotDot = 6
        msoLineLongDash = 7
        msoLineLongDashDot = 8
    End Enum

    Public Enum MsoLineStyle
        msoLineStyleMixed = -2
        msoLineSingle = 1
        msoLineThinThin = 2
        msoLineThinThick = 3
        msoLineThickThin = 4
        msoLineThickBetweenThin = 5
    End Enum

    Public Enum MsoTextOrientation
        msoTextOrientationMixed = -2
        msoTextOrientationHorizontal = 1
        msoTextOrientationUpward = 2
        msoTextOrientationDownward = 3
        msoTextOrientationVerticalFarEast = 4
        msoTextOrientationVertical = 5
        msoTextOrientationHorizontalRotatedFarEast = 6
    End Enum

    Public Enum MsoPresetTextEffect
        msoTextEffectMixed = -2
        msoTextEffect1 = 0
        msoTextEffect2 = 1
        msoTextEffect3 = 2
        msoTextEffect4 = 3
        msoTextEffect5 = 4
        msoTextEffect6 = 5
        msoTextEffect7 = 6
        msoTextEffect8 = 7
        msoTextEffect9 = 8
        msoTextEffect10 = 9
        msoTextEffect11 = 10
        msoTextEffect12 = 11
        msoTextEffect13 = 12
        msoTextEffect14 = 13
        msoTextEffect15 = 14
        msoTextEffect16 = 15
        msoTextEffect17 = 16
        msoTextEffect18 = 17
        msoTextEffect19 = 18
        msoTextEffect20 = 19
        msoTextEffect21 = 20
        msoTextEffect22 = 21
        msoTextEffect23 = 22
        msoTextEffect24 = 23
        msoTextEffect25 = 24
        msoTextEffect26 = 25
        msoTextEffect27 = 26
        msoTextEffect28 = 27
        msoTextEffect29 = 28
        msoTextEffect30 = 29
    End Enum

End Namespace
