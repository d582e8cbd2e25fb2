' Reads table, section and text-column formatting from the Word document held in oDocument and
' turns it into short Chinese-labelled strings, Booleans or counts. Table and section numbers are
' 1-based Word collection indexes, and most table readers return an empty string when the number
' exceeds Tables.Count. The row-level functions call the per-cell border readers column by column
' and compare the strings they return. Each function traps errors with On Error GoTo, so a failure
' yields "", 0, "無表單" or, where the label has no Return, the type's default value. The paragraph
' and section readers overwrite the shared oRange and oSection fields.
Option Strict Off
Option Explicit On

Imports kCTest.modCTest
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Printing
Imports System.Windows
Imports System.Data.DataTableReader
Imports kCStrArray.clsStrArray
Imports System.Math
Imports stdole
Imports kClsDoc
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Partial Public Class clsWordLib


    '以下為與表單框線有關函數
    ''' <summary>
    ''' 取得特定表單特定儲存格的各個外框線顏色
    ''' </summary>
    ''' <param name="p">表單編號</param>
    ''' <param name="trow">列號</param>
    ''' <param name="tcol">行號</param>
    ''' <param name="BordersIndex">取1-8 1-4為四周框線，5-6為單一儲存格內上下框線，7-8為斜線</param>
    Public Function getTableCellBordersColor(ByVal p As Integer, ByVal trow As Integer, _
       ByVal tcol As Integer, ByVal BordersIndex As Integer) As String

        Dim l As Integer
        On Error GoTo getTableCellBordersColor_Err

        ' Only the upper bound is checked here. A p of 0 or below reaches Tables(p), and any error
        ' Word raises there goes to the label.
        If p > oDocument.Tables.Count Then Return ""
        ' BordersIndex is mapped to a WdBorderType constant. A value outside 1 to 8 matches no
        ' Case, so l stays 0 and that value is what Borders receives.
        Select Case BordersIndex
            Case 1
                l = Word.WdBorderType.wdBorderLeft
            Case 2
                l = Word.WdBorderType.wdBorderBottom
            Case 3
                l = Word.WdBorderType.wdBorderTop
            Case 4
                l = Word.WdBorderType.wdBorderRight
            Case 5
                l = Word.WdBorderType.wdBorderHorizontal
            Case 6
                l = Word.WdBorderType.wdBorderVertical
            Case 7
                l = Word.WdBorderType.wdBorderDiagonalDown
            Case 8
                l = Word.WdBorderType.wdBorderDiagonalUp
        End Select
        ' The Color value is handed to NameColor, and its text is returned unchanged.
        Return Me.NameColor(oDocument.Tables(p).Cell(trow, tcol).Borders(l).Color)


' Reaching this label gives no Return, so the function yields the String default, Nothing, rather
' than "".
getTableCellBordersColor_Err:
    End Function
    ''' <summary>
    ''' 取得特定表單特定儲存格的各個外框線寬度
    ''' </summary>
    Public Function getTableCellBordersLineWidth(ByVal p As Integer, ByVal trow As Integer, _
        ByVal tcol As Integer, ByVal BordersIndex As Integer) As String
        Dim l As Integer, x As Double

        On Error GoTo getTableCellBordersLineWidth_Err
        If p > oDocument.Tables.Count Then Return ""
        Select Case BordersIndex
            Case 1
                l = Word.WdBorderType.wdBorderLeft
            Case 2
                l = Word.WdBorderType.wdBorderBottom
            Case 3
                l = Word.WdBorderType.wdBorderTop
            Case 4
                l = Word.WdBorderType.wdBorderRight
            Case 5
                l = Word.WdBorderType.wdBorderHorizontal
            Case 6
                l = Word.WdBorderType.wdBorderVertical
            Case 7
                l = Word.WdBorderType.wdBorderDiagonalDown
            Case 8
                l = Word.WdBorderType.wdBorderDiagonalUp
        End Select
        ' Word reports LineWidth in eighths of a point, so dividing by 8 gives points: a width of
        ' 12 becomes 1.5 and the result is "1.5pt". A width of zero or less returns "" instead of
        ' "0pt".
        If oDocument.Tables(p).Cell(trow, tcol).Borders(l).LineWidth > 0 Then

            x = oDocument.Tables(p).Cell(trow, tcol).Borders(l).LineWidth / 8
            Return x.ToString + "pt"

        Else
            Return ""
        End If

getTableCellBordersLineWidth_Err:
    End Function

    Public Function getTableColumnsPreferredWidthType(ByVal p As Integer) As String
        On Error GoTo getTableColumnsPreferredWidthType_Err
        Dim x As String = ""
        If p > oDocument.Tables.Count Then Return ""
        ' The preferred width type is read for the whole Columns collection. Auto maps to 內容大小,
        ' percent maps to 視窗大小 and points maps to 固定欄寬. Any other value leaves x empty and returns
        ' "".
        Select Case oDocument.Tables(p).Columns.PreferredWidthType
            Case Word.WdPreferredWidthType.wdPreferredWidthAuto
                x = "內容大小"
            Case Word.WdPreferredWidthType.wdPreferredWidthPercent
                x = "視窗大小"
            Case Word.WdPreferredWidthType.wdPreferredWidthPoints
                x = "固定欄寬"
        End Select

        Return x


getTableColumnsPreferredWidthType_Err:
    End Function


    ''' <summary>
    ''' 計算本文件表單個數
    ''' </summary>
    Public Function getTableCount() As Long

        On Error GoTo getTableCount_Err
        ' An error returns 0, the Long default.
        Return oDocument.Tables.Count


getTableCount_Err:
    End Function

    ''' <summary>
    ''' 計算本文件第p個表單中的列數
    ''' </summary>
    Public Function getTableRowsCount(ByVal p As Integer) As Long

        On Error GoTo getTableRowsCount_Err
        ' An index above Tables.Count and an index below 1 both give 0, so a loop from 1 to
        ' getTableCount stays within range.
        If p > oDocument.Tables.Count Then Return 0
        If p >= 1 And p <= oDocument.Tables.Count Then
            Return oDocument.Tables(p).Rows.Count
        End If
        Return 0

getTableRowsCount_Err:
    End Function

    ''' <summary>
    ''' 計算文件中第p個表單中的欄數
    ''' </summary>
    ''' <param name="p">表單編號</param>
    Public Function getTableColumnsCount(ByVal p As Integer) As Long

        On Error GoTo getTableColumnsCount_Err
        If p > oDocument.Tables.Count Then Return 0
        If p >= 1 And p <= oDocument.Tables.Count Then
            Return oDocument.Tables(p).Columns.Count
        End If
        Return 0

getTableColumnsCount_Err:
    End Function

    ''' <summary>
    ''' 取得文件中第p個表單中第col欄的欄寬值
    ''' </summary>
    Public Function getTableColumnsWidth(ByVal p As Long, ByVal col As Long) As String

        On Error GoTo getTableColumnsFormatWidth_Err
        If p > oDocument.Tables.Count Then Return ""

        ' Width comes in points, and 28.35 points make about one centimetre, so 85.05 points
        ' becomes "3.00cm". An error from Columns(col), such as a column past the last one, goes
        ' to the label and returns "".
        Return Format(oDocument.Tables(p).Columns(col).Width / 28.35, "0.00") + "cm"

getTableColumnsFormatWidth_Err:
        Return ""

    End Function
    ''' <summary>
    ''' 取得第p個表單中col1到col2的欄寬值
    ''' </summary>
    Public Function getTableColumnsWidth(ByVal p As Long, ByVal col As Long, ByVal c2 As Long) As String
        ' A c2 that is not above col is raised to col, so the result then covers one column only.
        ' Each column adds its number and width: col=2, c2=3 gives "第2欄3.00cm第3欄2.50cm". A column
        ' whose width cannot be read still adds its 第n欄 label, with an empty width, because the
        ' single-column overload returns "" on error.
        Dim i As Integer, x As String = ""
        If c2 <= col Then c2 = col
        For i = col To c2
            x = x + "第" + i.ToString + "欄" + getTableColumnsWidth(p, i)
        Next
        Return x
    End Function

    ''' <summary>
    ''' 取得文件中第p個表單中第row列的列高值
    ''' </summary>
    Public Function getTableRowsHeight(ByVal p As Long, ByVal row As Long) As String

        On Error GoTo getTableRowsFormatHeight_Err
        If p > oDocument.Tables.Count Then Return ""
        ' This uses the same points-to-centimetre conversion and two-decimal format as the column
        ' width reader.
        Return Format(oDocument.Tables(p).Rows(row).Height / 28.35, "0.00") + "cm"

getTableRowsFormatHeight_Err:
        Return ""

    End Function

    Public Function getTableRowsHeight(ByVal p As Long, ByVal row As Long, ByVal r2 As Long) As String

        On Error GoTo getTableRowsFormatHeight_Err
        If p > oDocument.Tables.Count Then Return ""
        Dim x As String = ""
        ' Unlike the column range overload, r2 is not adjusted. When r2 is less than row, the loop
        ' does not run and the result is "".
        For i As Long = row To r2
            x = x + "第" + i.ToString + "列" + getTableRowsHeight(p, i)
        Next
        Return x

getTableRowsFormatHeight_Err:
        Return ""
    End Function

    ''' <summary>
    ''' 取得文件中第p個表單所套用的樣式名稱
    ''' </summary>
    ''' <param name="p">表單編號</param>
    Public Function getTableStyle(ByVal p As Integer) As String

        On Error GoTo getTableStyle_Err
        If p > oDocument.Tables.Count Then Return ""
        If p >= 1 And p <= oDocument.Tables.Count Then
            MsgBox(CStr(oDocument.Tables(p).Style))
        End If
        Return ""

getTableStyle_Err:
        Return ""
    End Function

    ''' <summary>
    ''' 取得第p個表格中之表單的水平校正方式
    ''' </summary>
    ''' <param name="p">第幾個表格，從1算起</param>
    Public Function getTableAlignment(ByVal p As Integer) As String
        On Error GoTo getTableAlignment_Err

        If p > oDocument.Tables.Count Then Return ""
        ' This reads the paragraph alignment of the table's whole range, which applies to the text
        ' inside the cells. GetTableRowsAlignment reads the placement of the rows themselves
        ' instead.
        Return Me.NameAlignment(oDocument.Tables(p).Range.ParagraphFormat.Alignment)

getTableAlignment_Err:
        Return ""
    End Function

    ''' <summary>
    ''' 取得第p個表單的列對齊方式
    ''' </summary>
    ''' <param name="p">第幾個表格，從1算起</param>
    Public Function GetTableRowsAlignment(ByVal p As Integer) As String
        On Error GoTo GetTableRowsAlignment_Err

        If p > oDocument.Tables.Count Then Return ""
        ' An alignment other than center, left or right falls out of the Select, reaches the label
        ' and returns "".
        Select Case oDocument.Tables(p).Rows.Alignment
            Case Word.WdRowAlignment.wdAlignRowCenter
                Return "置中"
            Case Word.WdRowAlignment.wdAlignRowLeft
                Return "靠左"
            Case Word.WdRowAlignment.wdAlignRowRight
                Return "靠右"
        End Select

GetTableRowsAlignment_Err:
        Return ""
    End Function


    ''' <summary>
    ''' 取得第p個表單的垂直對齊方式
    ''' </summary>
    Public Function getTableVerticalAlignment(ByVal p As Integer) As String

        On Error GoTo getTableVerticalAlignment_Err
        If p > oDocument.Tables.Count Then Return ""
        ' VerticalAlignment is read across every cell of the table range, and the value is passed
        ' to NameAlignVertical.
        Return NameAlignVertical(oDocument.Tables(p).Range.Cells.VerticalAlignment)

getTableVerticalAlignment_Err:
        Return ""
    End Function

    ''' <summary>
    ''' 取得第p個表單的外框橫綫格式
    ''' </summary>
    Public Function getTableBordersLineStyleOutside(ByVal p As Integer) As String

        Dim x As String, y As String, z As Integer, l As Integer
        On Error GoTo getTableBordersLineStyleOutside_Err
        If p > oDocument.Tables.Count Then Return ""
        ' The left border is the reference. Because z starts at 2, the loop compares bottom, top
        ' and right against it, and its Case 1 branch is not reached. z is incremented before the
        ' border is read, but l has already been set for the current side.
        z = 2
        x = NameLineStyle(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderLeft).LineStyle)
        While z <= 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                Case 4
                    l = Word.WdBorderType.wdBorderRight
            End Select
            z = z + 1
            y = Me.NameLineStyle(oDocument.Tables(p).Borders(l).LineStyle)
            ' The first side whose style text differs from the left side ends the function with
            ' "". Only a table whose four outer sides match returns a value.
            If x <> y Then
                Return ""
            End If
        End While
        ' A non-empty common style gets the 樣式 prefix, and an empty one stays empty. An error
        ' reaches the label without a Return and gives Nothing.
        Return IIf(Len(x) > 0, "樣式", "") & x


getTableBordersLineStyleOutside_Err:


    End Function


    Public Function getTableBordersLineStyleOutsideDiff(ByVal p As Integer) As String

        Dim x As String = "", z As Integer, l As Integer
        Dim m As String = ""

        On Error GoTo getTableBordersLineStyleOutsideDiff_Err

        If p > oDocument.Tables.Count Then Return ""
        ' Unlike the Outside check, this reports every side, in the order left, bottom, top,
        ' right. The result reads 樣式: followed by 左, 下, 上 and 右, each joined to that side's style
        ' text, whether or not the sides agree.
        For z = 1 To 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                    m = "左"
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                    m = "下"
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                    m = "上"
                Case 4
                    l = Word.WdBorderType.wdBorderRight
                    m = "右"
            End Select

            x = x + m + NameLineStyle(oDocument.Tables(p).Borders(l).LineStyle)

        Next
        Return "樣式:" + x

getTableBordersLineStyleOutsideDiff_Err:

    End Function


    ''' <summary>
    ''' 取得第p個表單的內橫綫格式
    ''' </summary>
    Public Function getTableBordersLineStyleInside(ByVal p As Integer) As String

        Dim x As String, y As String

        On Error GoTo getTableBordersLineStyleInside_Err
        If p > oDocument.Tables.Count Then Return ""
        ' Only the inside horizontal and inside vertical lines are compared. A match returns the
        ' shared style without a prefix, and a mismatch returns "".
        x = NameLineStyle(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle)
        y = NameLineStyle(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderVertical).LineStyle)
        Return IIf(y = x, y, "")


getTableBordersLineStyleInside_Err:


    End Function

    ''' <summary>
    ''' 取得第p個表單的中的斜線格式
    ''' </summary>
    ''' <remarks>因為只有1個儲存格才有斜線，因些斜線不需要比較是否有同樣的線寬</remarks>
    Public Function getTableBordersLineStyleSlant(ByVal p As Integer, ByVal upLeftFlag As Integer) As String
        Dim l As Integer

        On Error GoTo getTableBordersLineSlant_Err
        If p > oDocument.Tables.Count Then Return ""
        ' Here upLeftFlag is an Integer. Only -1, the value of True in VB, selects the diagonal
        ' from the top left; every other number selects the other diagonal. The width and colour
        ' slant readers take a Boolean instead.
        l = IIf(upLeftFlag = -1, Word.WdBorderType.wdBorderDiagonalDown, Word.WdBorderType.wdBorderDiagonalUp)
        Return NameLineStyle(oDocument.Tables(p).Borders(l).LineStyle)


getTableBordersLineSlant_Err:


    End Function

    ''' <summary>
    ''' 取得第p個表單的外框線寬度
    ''' </summary>
    ''' <param name="p">表編號</param>
    Public Function getTableBordersLineWidthOutSide(ByVal p As Integer) As String

        Dim x As String, y As String, z As Integer, l As Integer
        Dim lw As Double
        On Error GoTo getTableBordersLineWidthOutSide_Err
        If p > oDocument.Tables.Count Then Return ""

        z = 2
        ' This follows the same left-as-reference walk as the style check, but widths are compared
        ' as their "pt" strings. A left width of 8 and a bottom width of 12 give "1pt" and
        ' "1.5pt", so the result is "". Four sides of 4 give "寬度0.5pt".
        lw = oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderLeft).LineWidth / 8
        x = lw.ToString + "pt"
        While z <= 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                Case 4
                    l = Word.WdBorderType.wdBorderRight
            End Select
            z = z + 1
            lw = oDocument.Tables(p).Borders(l).LineWidth / 8
            y = lw.ToString + "pt"

            If y <> x Then
                Return ""
            End If
        End While
        Return "寬度" + x

getTableBordersLineWidthOutSide_Err:
        Return ""
    End Function

    Public Function getTableBordersLineWidthOutSideDiff(ByVal p As Integer) As String

        Dim x As String = "", z As Integer, l As Integer
        Dim m As String = ""

        On Error GoTo getTableBordersLineWidthOutSideDiff_Err
        If p > oDocument.Tables.Count Then Return ""
        z = 1
        While z <= 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                    m = "左"
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                    m = "下"
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                    m = "上"
                Case 4
                    l = Word.WdBorderType.wdBorderRight
                    m = "右"
            End Select
            z = z + 1
            ' Each side appends its label, its width in points and "pt", with no separator. Left
            ' 8, bottom 8, top 4 and right 4 give "寬度左1pt下1pt上0.5pt右0.5pt".
            x = x + m + (oDocument.Tables(p).Borders(l).LineWidth / 8).ToString + "pt"

        End While

        Return "寬度" + x


getTableBordersLineWidthOutSideDiff_Err:
        Return ""

    End Function

    ''' <summary>
    ''' 取得第p個表單內框線寬度
    ''' </summary>
    Public Function getTableBordersLineWidthInSide(ByVal p As Integer) As String

        Dim x As String, y As String, z As Integer, lw As Double
        On Error GoTo getTableBordersLineWidthInSide_Err
        If p > oDocument.Tables.Count Then Return ""
        z = 2
        ' The inside vertical and horizontal widths are compared as strings. Equal values return
        ' the width without the 寬度 prefix; otherwise the result is "".
        lw = oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderVertical).LineWidth / 8
        y = lw.ToString + "pt"
        lw = oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderHorizontal).LineWidth / 8
        x = lw.ToString + "pt"
        Return IIf(x = y, y, "")


getTableBordersLineWidthInSide_Err:
        Return ""

    End Function

    ''' <summary>
    ''' 取得第p表單的斜線寬度
    ''' </summary>
    ''' <param name="upLeftFlag">指示是由左上，還是右上</param>
    Public Function getTableBordersLineWidthSlant(ByVal p As Integer, ByVal upLeftFlag As Boolean) As String
        Dim l As Integer

        On Error GoTo getTableBordersLineWidthSlant_Err
        If p > oDocument.Tables.Count Then Return ""
        ' True selects the diagonal from the top left. The width is converted from eighths of a
        ' point and returned even when it is zero, as "0pt".
        l = IIf(upLeftFlag = True, Word.WdBorderType.wdBorderDiagonalDown, Word.WdBorderType.wdBorderDiagonalUp)
        Dim lw As Double
        lw = oDocument.Tables(p).Borders(l).LineWidth / 8
        Return lw.ToString + "pt"


getTableBordersLineWidthSlant_Err:
        Return ""
    End Function

    ''' <summary>
    ''' 取得第p表單的外框顏色
    ''' </summary>
    Public Function getTableBordersColorOutside(ByVal p As Integer) As String

        Dim x As String, y As String, z As Integer, l As Integer
        On Error GoTo getTableBordersColorOutside_Err
        If p > oDocument.Tables.Count Then Return ""

        z = 2
        ' This is the colour version of the outside style check. Left is the reference, the other
        ' three sides must produce the same NameColor text, and the shared result gets the 顏色
        ' prefix.
        x = NameColor(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderLeft).Color)
        While z <= 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                Case 4
                    l = Word.WdBorderType.wdBorderRight
            End Select
            z = z + 1
            y = Me.NameColor(oDocument.Tables(p).Borders(l).Color)
            If y <> x Then
                Return ""
            End If
        End While
        Return "顏色" + x


getTableBordersColorOutside_Err:


    End Function

    Public Function getTableBordersColorOutsideDiff(ByVal p As Integer) As String

        Dim x As String = "", z As Integer, l As Integer
        Dim m As String = ""

        On Error GoTo getTableBordersColorOutsideDiff_Err
        If p > oDocument.Tables.Count Then Return ""
        For z = 1 To 4
            Select Case z
                Case 1
                    l = Word.WdBorderType.wdBorderLeft
                    m = "左"
                Case 2
                    l = Word.WdBorderType.wdBorderBottom
                    m = "下"
                Case 3
                    l = Word.WdBorderType.wdBorderTop
                    m = "上"
                Case 4
                    l = Word.WdBorderType.wdBorderRight
                    m = "右"
            End Select

            ' Every side is appended with its label, so this returns a value even when all four
            ' sides agree.
            x = x + m + NameColor(oDocument.Tables(p).Borders(l).Color)

        Next
        Return "顏色" + x


getTableBordersColorOutsideDiff_Err:


    End Function

    ''' <summary>
    ''' 取得第p個表單的內框顏色
    ''' </summary>
    Public Function getTableBordersColorInside(ByVal p As Integer) As String

        Dim x As String, y As String, z As Integer
        On Error GoTo getTableBordersColorInside_Err
        If p > oDocument.Tables.Count Then Return ""
        z = 2
        x = NameColor(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderHorizontal).Color)
        y = NameColor(oDocument.Tables(p).Borders(Word.WdBorderType.wdBorderVertical).Color)
        ' When the horizontal and vertical inside lines match, the shared colour text is returned
        ' without a prefix; otherwise the result is "".
        Return IIf(x = y, x, "")


getTableBordersColorInside_Err:

    End Function

    ''' <summary>
    ''' 取得第p表單中斜線的顏色
    ''' </summary>
    ''' <param name="p">表編號</param>
    ''' <param name="upLeftFlag">true為左上舅右下，false為右上至左下</param>
    Public Function getTableBordersColorSlant(ByVal p As Integer, ByVal upLeftFlag As Boolean) As String

        Dim l As Integer
        On Error GoTo getTableBordersColorSlant_Err
        If p > oDocument.Tables.Count Then Return ""
        ' The Boolean flag picks the diagonal as the width reader does, and the colour goes
        ' through NameColor.
        l = IIf(upLeftFlag = True, Word.WdBorderType.wdBorderDiagonalDown, Word.WdBorderType.wdBorderDiagonalUp)
        Return NameColor(oDocument.Tables(p).Borders(l).Color)

getTableBordersColorSlant_Err:

    End Function


    ''' <summary>
    ''' 取得第p個表格中第trow列第tcol格儲存格的顏色
    ''' </summary>
    ''' <param name="p">表格編號</param>
    ''' <param name="trow">列，從1起算</param>
    ''' <param name="tcol">行，從1起算</param>
    Public Function getTableBordersColor(ByVal p As Integer, _
          ByVal trow As Integer, ByVal tcol As Integer, ByVal BordersIndex As Integer) As String
        Dim l As Integer
        On Error GoTo getTableBordersColor_Err
        ' Unlike getTableCellBordersColor, this reads ColorIndex and passes it to NameColorIndex.
        ' It does not check p against Tables.Count, so any error from an out-of-range table goes
        ' to the label and gives Nothing.
        Select Case BordersIndex
            Case 1
                l = Word.WdBorderType.wdBorderLeft
            Case 2
                l = Word.WdBorderType.wdBorderBottom
            Case 3
                l = Word.WdBorderType.wdBorderTop
            Case 4
                l = Word.WdBorderType.wdBorderRight
            Case 5
                l = Word.WdBorderType.wdBorderHorizontal
            Case 6
                l = Word.WdBorderType.wdBorderVertical
            Case 7
                l = Word.WdBorderType.wdBorderDiagonalDown
            Case 8
                l = Word.WdBorderType.wdBorderDiagonalUp
        End Select
        Return NameColorIndex(oDocument.Tables(p).Cell(trow, tcol).Borders(l).ColorIndex)

getTableBordersColor_Err:
    End Function



    Public Function getTableRowBordersColor(ByVal p As Integer, ByVal trow As Integer, ByVal BordersIndex As Integer) As String

        If p > oDocument.Tables.Count Then Return ""
        On Error GoTo getTableRowBordersColor_Err
        Dim i As Integer, max As Integer, temp As String = "", lastvalue As String = ""
        i = 2 : max = 0

        ' The table's column count sets how many cells the row is read across. Column 1 is the
        ' reference, and columns 2 to max must return the same ColorIndex text; otherwise the
        ' result is "框線格式不一致". Any error, such as one from Cell on a row with fewer cells, returns
        ' "無表單".
        max = oDocument.Tables(p).Columns.Count
        lastvalue = getTableBordersColor(p, trow, 1, BordersIndex)
        While (i <= max)


            temp = getTableBordersColor(p, trow, i, BordersIndex)
            If temp <> lastvalue Then
                Return "框線格式不一致"
            End If
            i = i + 1
        End While
        Return lastvalue


getTableRowBordersColor_Err:
        Return "無表單"
    End Function


    Public Function getTableCellBordersBottomLineStyleAll(ByVal p As Integer, ByVal trow As Integer) As String

        Dim i As Integer, max As Integer, temp As String = "", lastvalue As String = "", back As String = "", target As String = "", t1 As String = ""

        On Error GoTo getTableCellBordersBottomLineStyleAll_Err
        i = 1
        ' The number of columns comes from Columns.Count, and p is not checked against
        ' Tables.Count, so a bad table number lands on "無表單". If every cell gives an empty
        ' combined string, the result is "".
        max = oDocument.Tables(p).Columns.Count
        While (i <= max)
            ' Index 2 is the bottom border in the mapping of getTableCellBordersColor. Each cell's
            ' style, width and colour are joined into one string; the first non-empty one is the
            ' result, and a later cell that differs from it returns "框線格式不一致".
            back = getTableCellBordersLineStyle(p, trow, i, 2)
            t1 = getTableCellBordersLineWidth(p, trow, i, 2)
            temp = getTableCellBordersColor(p, trow, i, 2)
            target = back + t1 + temp
            If lastvalue = "" Then
                lastvalue = target
            Else
                If lastvalue <> target Then
                    Return "框線格式不一致"
                End If
            End If
            i = i + 1
        End While
        Return lastvalue
getTableCellBordersBottomLineStyleAll_Err:

        Return "無表單"
    End Function

    Public Function getTableCellBordersSlantLineStyleAll(ByVal p As Integer, _
          ByVal trow As Integer, ByVal tcol As Integer) As String

        Dim i As Integer, temp As String = "", lastvalue As String = "", back As String = "", target As String = "", t1 As String = ""
        Dim BorderIndex As Integer
        On Error GoTo getTableCellBordersSlantLineStyleAll_Err
        ' BorderIndex is 7 and then 8, which selects the two diagonals of one cell. When both
        ' combined strings match, one copy is returned. When they differ, the second is appended
        ' to the first. When the first is empty, the second alone becomes the result.
        i = 1 : BorderIndex = 0
        While (i <= 2)
            BorderIndex = IIf(i = 1, 7, 8)
            back = getTableCellBordersLineStyle(p, trow, tcol, BorderIndex)
            t1 = getTableCellBordersLineWidth(p, trow, tcol, BorderIndex)
            temp = getTableCellBordersColor(p, trow, tcol, BorderIndex)
            target = back + t1 + temp
            If lastvalue = "" Then
                lastvalue = target
            Else
                If lastvalue <> target Then
                    lastvalue = lastvalue + target
                End If
            End If
            i = i + 1
        End While
        Return lastvalue
getTableCellBordersSlantLineStyleAll_Err:
        Return "無表單"
    End Function

    ''' <summary>
    ''' 取得第p個段落中的分欄數
    ''' </summary>
    ''' <param name="p">第幾個段落，從1算起</param>
    Public Function z_GetParagaphsTextColumns(ByVal p As Integer) As Integer
        Dim Count As Long

        On Error GoTo z_GetParagaphsTextColumns_Err
        ' The range spans one paragraph and is stored in the shared oRange field. The column count
        ' comes from the PageSetup of that range and is returned as an Integer. An error gives 0.
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, _
                 oDocument.Paragraphs(p).Range.End)


        Count = oRange.PageSetup.TextColumns.Count
        Return Count

z_GetParagaphsTextColumns_Err:

    End Function
    ''' <summary>
    ''' 取得第p1至p2間段落的的分欄數
    ''' </summary>
    Public Function z_GetParagaphsTextColumns(ByVal p As Integer, ByVal p2 As Integer) As Integer
        Dim Count As Long

        On Error GoTo z_GetParagaphsTextColumns2_Err
        ' A reversed pair returns 0 at once. Otherwise the range runs from the start of paragraph
        ' p to the end of paragraph p2.
        If p > p2 Then Return 0
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, _
                 oDocument.Paragraphs(p2).Range.End)


        Count = oRange.PageSetup.TextColumns.Count
        Return Count

z_GetParagaphsTextColumns2_Err:

    End Function
    ''' <summary>
    ''' 取得第p個段落是否有分欄線
    ''' </summary>
    Public Function z_GetParagaphsTextColumnsLineBetween(ByVal p As Integer) As Boolean


        On Error GoTo z_GetParagaphsTextColumnsLineBetween_Err
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, _
                 oDocument.Paragraphs(p).Range.End)


        ' An error gives the Boolean default, False. That is the same value as for a paragraph
        ' without a line between columns, so the two cases cannot be told apart.
        Return oRange.PageSetup.TextColumns.LineBetween

z_GetParagaphsTextColumnsLineBetween_Err:

    End Function
    ''' <summary>
    ''' 取得第p個段落分欄是否均分
    ''' </summary>
    Public Function z_GetParagaphsTextColumnsEvenlySpaced(ByVal p As Integer) As Boolean


        On Error GoTo z_GetParagaphsTextColumnsEvenlySpaced_Err
        oRange = oDocument.Range(oDocument.Paragraphs(p).Range.Start, _
                 oDocument.Paragraphs(p).Range.End)


        ' As with the line-between reader, an error gives False, the same as columns that are not
        ' evenly spaced.
        Return oRange.PageSetup.TextColumns.EvenlySpaced

z_GetParagaphsTextColumnsEvenlySpaced_Err:

    End Function
    ''' <summary>
    ''' 第i個節的起始格式
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionStart(ByVal iSection As Integer) As String
        Dim Value As String = ""

        On Error GoTo GetSectionStart_Err
        ' The section is stored in the shared oSection field. A section start not listed below
        ' leaves Value empty. Errors, such as an index past Sections.Count, return "".
        oSection = oDocument.Sections(iSection)
        Select Case oSection.PageSetup.SectionStart

            Case Word.WdSectionStart.wdSectionContinuous
                Value = "接續本頁"
            Case Word.WdSectionStart.wdSectionEvenPage
                Value = "自下偶數頁起"
            Case Word.WdSectionStart.wdSectionNewColumn
                Value = "新欄"
            Case Word.WdSectionStart.wdSectionNewPage
                Value = "下一頁"
            Case Word.WdSectionStart.wdSectionOddPage
                Value = "自下奇數頁起"

        End Select
        Return Value

GetSectionStart_Err:
        Return ""

    End Function

    ''' <summary>
    ''' 第i個節的書面內容
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionText(ByVal iSection As Integer) As String

        On Error GoTo GetSectionText_Err
        oSection = oDocument.Sections(iSection)
        Return oSection.Range.Text

GetSectionText_Err:
        Return ""

    End Function
    ''' <summary>
    ''' 第i個節的分欄數及分欄線
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionTextColumnsAndLineBetween(ByVal iSection As Integer) As String
        Dim x As Integer

        On Error GoTo GetSectionTextColumnsAndLineBetween_Err
        oSection = oDocument.Sections(iSection)
        x = oSection.PageSetup.TextColumns.Count
        ' This joins the count and the line flag, so two columns with a line between them give
        ' "2欄有分欄線".
        Return x.ToString + "欄" & IIf(oSection.PageSetup.TextColumns.LineBetween = True, "有分欄線", "無分欄線")


GetSectionTextColumnsAndLineBetween_Err:
        Return ""

    End Function

    ''' <summary>
    ''' 第i個節的分欄數
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionTextColumns(ByVal iSection As Integer) As Integer

        On Error GoTo GetxSectionTextColumns_Err
        oSection = oDocument.Sections(iSection)
        ' An error returns 0.
        Return oSection.PageSetup.TextColumns.Count


GetxSectionTextColumns_Err:
        Return 0

    End Function

    ''' <summary>
    ''' 第i個節的分欄是否為均寬
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionTextColumnsEvenlySpaced(ByVal iSection As Integer) As Boolean

        On Error GoTo GetSectionTextColumnsEvenlySpaced_Err
        oSection = oDocument.Sections(iSection)
        ' An error falls through without a Return and gives False, the same as columns that are
        ' not evenly spaced.
        Return oSection.PageSetup.TextColumns.EvenlySpaced


GetSectionTextColumnsEvenlySpaced_Err:
    End Function
    ''' <summary>
    ''' 第i節中是否有分欄線
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionTextColumnsLineBetween(ByVal iSection As Integer) As Boolean

        On Error GoTo GetSectionTextColumnsLineBetween_Err
        oSection = oDocument.Sections(iSection)
        ' An error gives False, which cannot be told apart from a section without a line between
        ' columns.
        Return oSection.PageSetup.TextColumns.LineBetween


GetSectionTextColumnsLineBetween_Err:
    End Function

    ''' <summary>
    ''' 第i個節的欄與欄的距離
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function GetSectionTextColumnsSpacing(ByVal iSection As Integer) As String

        On Error GoTo GetSectionTextColumnsSpacing_Err
        Dim x As Single = 0
        oSection = oDocument.Sections(iSection)
        ' Spacing is in points, and 28.35 points make a centimetre, so 35.44 points becomes
        ' "1.25cm". A result above 100 cm returns "" instead of a length.
        x = oSection.PageSetup.TextColumns.Spacing / 28.35
        Return IIf(x <= 100, Format(x, "#0.00").ToString + "cm", "")

GetSectionTextColumnsSpacing_Err:
        Return ""

    End Function
    ''' <summary>
    ''' 第i個節的分欄寬度
    ''' </summary>
    Public Function GetSectionTextColumnsWidth(ByVal iSection As Integer) As String
        On Error GoTo GetSectionTextColumnsWidth_Err
        oSection = oDocument.Sections(iSection)

        ' This uses the same conversion and the same 100 cm limit as the spacing reader.
        Dim x As Single = oSection.PageSetup.TextColumns.Width / 28.35
        Return IIf(x <= 100, Format(x, "#0.00").ToString + "cm", "")

GetSectionTextColumnsWidth_Err:
        Return ""

    End Function

    ''' <summary>
    ''' 取得第iSection節之左縮排值
    ''' </summary>
    ''' <param name="iSection">第幾個節，從1起算</param>
    Public Function getSectionFormatLeftIndent(ByVal iSection As Integer) As String
        On Error GoTo getSectionFormarLeftIndent_Err
        oSection = oDocument.Sections(iSection)
        oRange = oSection.Range
        ' Select moves Word's current selection to the whole section as a side effect. The indent
        ' is then read from the paragraph format of that range and converted from points to
        ' centimetres.
        oRange.Select()
        Return Format(oRange.ParagraphFormat.LeftIndent / 28.35, "#0.00").ToString + "cm"

getSectionFormarLeftIndent_Err:
        Return ""
    End Function
End Class
