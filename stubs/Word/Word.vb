' Stand-in for Word's object model (Microsoft.Office.Interop.Word): the enums that clsWordLib and
' modExamFun name, with the numbers that their Select Case blocks and comments rely on.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdPaperSize
        wdPaper10x14 = 0
        wdPaper11x17 = 1
        wdPaperLetter = 2
        wdPaperLetterSmall = 3
        wdPaperLegal = 4
        wdPaperExecutive = 5
        wdPaperA3 = 6
        wdPaperA4 = 7
        wdPaperA4Small = 8
        wdPaperA5 = 9
        wdPaperB4 = 10
        wdPaperB5 = 11
        wdPaperCSheet = 12
        wdPaperDSheet = 13
        wdPaperESheet = 14
        wdPaperFanfoldLegalGerman = 15
        wdPaperFanfoldStdGerman = 16
        wdPaperFanfoldUS = 17
        wdPaperFolio = 18
        wdPaperLedger = 19
        wdPaperNote = 20
        wdPaperQuarto = 21
        wdPaperStatement = 22
        wdPaperTabloid = 23
        wdPaperEnvelope9 = 24
        wdPaperEnvelope10 = 25
        wdPaperEnvelope11 = 26
        wdPaperEnvelope12 = 27
        wdPaperEnvelope14 = 28
        wdPaperEnvelopeB4 = 29
        wdPaperEnvelopeB5 = 30
        wdPaperEnvelopeB6 = 31
        wdPaperEnvelopeC3 = 32
        wdPaperEnvelopeC4 = 33
        wdPaperEnvelopeC5 = 34
        wdPaperEnvelopeC6 = 35
        wdPaperEnvelopeC65 = 36
        wdPaperEnvelopeDL = 37
        wdPaperEnvelopeItaly = 38
        wdPaperEnvelopeMonarch = 39
        wdPaperEnvelopePersonal = 40
        wdPaperCustom = 41
    End Enum

    Public Enum WdOrientation
        wdOrientPortrait = 0
        wdOrientLandscape = 1
    End Enum

    Public Enum WdGutterStyle
        wdGutterPosLeft = 0
        wdGutterPosTop = 1
        wdGutterPosRight = 2
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum

    Public Enum WdGoToItem
        wdGoToPage = 1
    End Enum

    Public Enum WdGoToDirection
        ''' <summary>
        ''' Word also defines wdGoToRelative as 2, the same value as wdGoToNext, but it is absent
        ''' here.
        ''' </summary>
        wdGoToLast = -1
        wdGoToFirst = 1
        wdGoToAbsolute = 1
        wdGoToNext = 2
        wdGoToPrevious = 3
    End Enum

    Public Enum WdStatistic
        wdStatisticPages = 2
    End Enum

    Public Enum WdInformation
        wdNumberOfPagesInDocument = 4
    End Enum

    Public Enum WdUnits
        wdCharacter = 1
        wdWord = 2
        wdSentence = 3
        wdParagraph = 4
        wdLine = 5
        wdStory = 6
    End Enum

    Public Enum WdMovementType
        wdMove = 0
        wdExtend = 1
    End Enum

    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
        wdFindAsk = 2
    End Enum

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum

    Public Enum WdLineSpacing
        wdLineSpaceSingle = 0
        wdLineSpace1pt5 = 1
        wdLineSpaceDouble = 2
        wdLineSpaceAtLeast = 3
        wdLineSpaceExactly = 4
        wdLineSpaceMultiple = 5
    End Enum

    Public Enum WdBorderType
        wdBorderTop = -1
        wdBorderLeft = -2
        wdBorderBottom = -3
        wdBorderRight = -4
        wdBorderHorizontal = -5
        wdBorderVertical = -6
        wdBorderDiagonalDown = -7
        wdBorderDiagonalUp = -8
    End Enum

    Public Enum WdAnimation
        wdAnimationNone = 0
        wdAnimationLasVegasLights = 1
        wdAnimationBlinkingBackground = 2
        wdAnimationSparkleText = 3
        wdAnimationMarchingBlackAnts = 4
        wdAnimationMarchingRedAnts = 5
        wdAnimationShimmer = 6
    End Enum

    Public Enum WdListType
        wdListNoNumbering = 0
        wdListListNumOnly = 1
        wdListBullet = 2
        wdListSimpleNumbering = 3
        wdListOutlineNumbering = 4
        wdListMixedNumbering = 5
        wdListPictureBullet = 6
    End Enum

    Public Enum WdDropPosition
        wdDropNone = 0
        wdDropNormal = 1
        wdDropMargin = 2
    End Enum

    Public Enum WdPreferredWidthType
        wdPreferredWidthAuto = 1
        wdPreferredWidthPercent = 2
        wdPreferredWidthPoints = 3
    End Enum

    Public Enum WdRowAlignment
        wdAlignRowLeft = 0
        wdAlignRowCenter = 1
        wdAlignRowRight = 2
    End Enum

    Public Enum WdSectionStart
        wdSectionContinuous = 0
        wdSectionNewColumn = 1
        wdSectionNewPage = 2
        wdSectionEvenPage = 3
        wdSectionOddPage = 4
    End Enum

    Public Enum WdMeasurementUnits
        ''' <summary>
        ''' Word also defines wdMillimeters as 2 and wdPicas as 4. Here those values have no name.
        ''' </summary>
        wdInches = 0
        wdCentimeters = 1
        wdPoints = 3
    End Enum

    Public Enum WdWordDialog
        wdDialogFileSummaryInfo = 86
        wdDialogToolsOptionsUserInfo = 213
    End Enum

    Public Enum WdRelativeHorizontalPosition
        wdRelativeHorizontalPositionMargin = 0
        wdRelativeHorizontalPositionPage = 1
        wdRelativeHorizontalPositionColumn = 2
        wdRelativeHorizontalPositionCharacter = 3
    End Enum

    Public Enum WdRelativeVerticalPosition
        wdRelativeVerticalPositionMargin = 0
        wdRelativeVerticalPositionPage = 1
        wdRelativeVerticalPositionParagraph = 2
        wdRelativeVerticalPositionLine = 3
    End Enum

    ' Shape.Left and Shape.Top take one of these instead of a distance when the shape is aligned.
    Public Enum WdShapePosition
        wdShapeTop = -999999
        wdShapeLeft = -999998
        wdShapeBottom = -999997
        wdShapeRight = -999996
        wdShapeCenter = -999995
        wdShapeInside = -999994
        wdShapeOutside = -999993
    End Enum

    Public Enum WdInlineShapeType
        wdInlineShapePicture = 3
        wdInlineShapeLinkedPicture = 4
        wdInlineShapePictureBullet = 9
    End Enum

    Public Enum WdMailMergeMainDocType
        ''' <summary>
        ''' Word also defines wdDirectory as 3, sharing the value with wdCatalog, but it is absent
        ''' here.
        ''' </summary>
        wdNotAMergeDocument = -1
        wdFormLetters = 0
        wdMailingLabels = 1
        wdEnvelopes = 2
        wdCatalog = 3
        wdEMail = 4
        wdFax = 5
    End Enum

End Namespace
