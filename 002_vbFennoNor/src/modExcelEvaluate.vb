''' <summary>
''' Reads one property of two spreadsheets through the clsExcelLib objects cw and cw2 and reports
''' whether the two readings match. Judge_ExcelArticle is the entry point. It normalises the cell
''' range in wg and picks the property by articleID. It then fills Anstest from cw and Anstest2 from
''' cw2 and sets AnsFlag to whether the two strings are equal. Simple IDs read one value, or a
''' concatenation of several, from each side; the others hand off to private Judge helpers that walk
''' ranges, range lists, sheets, chart series or rows and stop at the first difference, marking it
''' in Anstest. Two tolerance checks, check_AlignCenterAcrossSelection and check_CharttitleFontSize,
''' let certain near-equal readings count as equal by copying the cw2 value into Anstest before the
''' final comparison.
''' </summary>
Module modExcelEvaluate

    ''' <summary>
    ''' Returns an ownWordAns whose Anstest holds what was read from cw, Anstest2 what was read from
    ''' cw2, and AnsFlag whether the two are equal. wg supplies the sheet index PartStart, the
    ''' second index PartEnd, the corners row1/col1/row2/col2 and, for the range-list cases,
    ''' findText2. AnsGrade is set to 0 here and is not changed anywhere in this function.
    ''' </summary>
    Public Function Judge_ExcelArticle(articleID As Long, cw As clsExcelLib, cw2 As clsExcelLib, wg As ownWordGrade) As ownWordAns
        ' Any error raised here, or passed up from a called helper or getter, jumps to L1, which
        ' skips the final comparison.
        On Error GoTo L1

        ' myc/mye hold the first and second cw readings and myc2/mye2 the matching cw2 readings in
        ' the cases that combine two properties, so each part stays separate for the tolerance
        ' check in case 205.
        Dim myc As String = ""
        Dim myc2 As String = ""
        Dim mye As String = ""
        Dim mye2 As String = ""

        ' Starting Anstest as an empty string and Anstest2 as "t2" makes the two differ, so an
        ' articleID that matches no Case leaves AnsFlag False instead of reporting a match.
        Judge_ExcelArticle.Anstest = ""
        Judge_ExcelArticle.Anstest2 = "t2"
        ' AnsFlag starts False so that the error path, which never reaches the final comparison,
        ' returns a failed result.
        Judge_ExcelArticle.AnsFlag = False
        Judge_ExcelArticle.AnsGrade = 0

        ' A range given only by its first corner collapses to one cell: row1=3, col1=2 with
        ' row2=col2=0 becomes 3,2 to 3,2, so the range getters below receive a usable end corner.
        ' A range whose end corner is already set, or whose row1 or col1 is zero, is left as
        ' given.
        If wg.row2 = 0 And wg.col2 = 0 And wg.row1 > 0 And wg.col1 > 0 Then
            wg.row2 = wg.row1
            wg.col2 = wg.col1
        End If

        Select Case articleID
            ' Cases 138 to 146 read one sheet-level setting of sheet PartStart from each side, and
            ' the plain equality at the end decides the result.
            Case 138
                'By Sheet
                Judge_ExcelArticle.Anstest = cw.GetPageSetupPaperSize(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupPaperSize(wg.PartStart)

            Case 139
                Judge_ExcelArticle.Anstest = cw.GetPageSetupOrientation(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupOrientation(wg.PartStart)

            Case 140
                Judge_ExcelArticle.Anstest = cw.GetPageSetupLeftMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupLeftMargin(wg.PartStart)

            Case 141
                Judge_ExcelArticle.Anstest = cw.GetPageSetupRightMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupRightMargin(wg.PartStart)
            Case 142
                Judge_ExcelArticle.Anstest = cw.GetPageSetupTopMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupTopMargin(wg.PartStart)
            Case 143
                Judge_ExcelArticle.Anstest = cw.GetPageSetupBottomMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupBottomMargin(wg.PartStart)
            Case 144
                Judge_ExcelArticle.Anstest = cw.GetPageSetupCenterHorizontally(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupCenterHorizontally(wg.PartStart)
            Case 145
                Judge_ExcelArticle.Anstest = cw.GetPageSetupCenterVertically(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupCenterVertically(wg.PartStart)

            Case 146
                Judge_ExcelArticle.Anstest = cw.GetSheetsName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetsName(wg.PartStart)

            Case 147

                ' Cases 147 and 148 look only at the single cell row1, col1; row2 and col2 are not
                ' passed even when set.
                Judge_ExcelArticle.Anstest = cw.GetCellText(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest2 = cw2.GetCellText(wg.PartStart, wg.row1, wg.col1)
            Case 148

                Judge_ExcelArticle.Anstest = cw.getCellFormula(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest2 = cw2.getCellFormula(wg.PartStart, wg.row1, wg.col1)

            Case 149
                ' Cases 149 to 162 pass the full rectangle row1,col1 to row2,col2, so each side
                ' yields one string for the whole range and no cell position is reported on a
                ' mismatch.
                Judge_ExcelArticle.Anstest = cw.getCellsFontName(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontName(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 150
                Judge_ExcelArticle.Anstest = cw.getCellsFontSize(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontSize(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 151
                Judge_ExcelArticle.Anstest = cw.getCellsFontItalic(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontItalic(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 152
                Judge_ExcelArticle.Anstest = cw.getCellsFontColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 153
                Judge_ExcelArticle.Anstest = cw.getCellsFontUnderline(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontUnderline(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 154
                Judge_ExcelArticle.Anstest = cw.getCellsFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 155
                Judge_ExcelArticle.Anstest = cw.getCellsHorizontalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsHorizontalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 156
                Judge_ExcelArticle.Anstest = cw.getCellsVerticalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsVerticalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 157
                Judge_ExcelArticle.Anstest = cw.getCellsBorderLineStyleEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderLineStyleEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 158
                Judge_ExcelArticle.Anstest = cw.getCellsBorderWeightEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderWeightEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 159
                Judge_ExcelArticle.Anstest = cw.getCellsBorderColorEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderColorEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 160
                Judge_ExcelArticle.Anstest = cw.getCellsBorderLineStyleInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderLineStyleInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 161
                Judge_ExcelArticle.Anstest = cw.getCellsBorderWeightInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderWeightInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)


            Case 162
                Judge_ExcelArticle.Anstest = cw.getCellsBorderColorInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderColorInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 163

                ' Cases 163 to 178 read a chart property of sheet PartStart on each side.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartName(wg.PartStart)

            Case 164

                Judge_ExcelArticle.Anstest = cw.GetSheetChartType(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartType(wg.PartStart)
                ' On a chart type mismatch Anstest is replaced by a fixed message that wraps the
                ' cw2 type. That message is longer than the plain cw2 value kept in Anstest2, so
                ' the two still differ and AnsFlag ends False.
                If Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest Then
                Else
                    Judge_ExcelArticle.Anstest = "圖表不「" & Judge_ExcelArticle.Anstest2 & "」"
                End If


            Case 165

                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleText(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleText(wg.PartStart)

            Case 166

                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontName(wg.PartStart)

            Case 167
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontSize(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontSize(wg.PartStart)
                If Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest2 Then
                Else
                    ' check_CharttitleFontSize may accept sizes within 3 percent; Anstest is then
                    ' overwritten with the cw2 size so the final equality passes. Example:
                    ' "10.5pt" against "10.7pt" differs by 0.2/10.7, about 1.9 percent, and is
                    ' accepted.
                    If check_CharttitleFontSize(Judge_ExcelArticle.Anstest, Judge_ExcelArticle.Anstest2) Then
                        Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest2
                    End If
                End If


            Case 168
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontBold(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontBold(wg.PartStart)
            Case 169
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontItalic(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontItalic(wg.PartStart)
            Case 170
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleBorderLineStyle(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleBorderLineStyle(wg.PartStart)
            Case 171
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleBorderColor(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleBorderColor(wg.PartStart)
            Case 172
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleBorderWeight(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleBorderWeight(wg.PartStart)
            Case 173
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleShadow(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleShadow(wg.PartStart)
            Case 174

                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisText(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisText(wg.PartStart)
            Case 175
                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisFontName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisFontName(wg.PartStart)
            Case 176
                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisFontSize(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisFontSize(wg.PartStart)
            Case 177
                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisTitleVerticalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisTitleVerticalAlignment(wg.PartStart)
            Case 178
                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisTitleOrientation(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisTitleOrientation(wg.PartStart)
            Case 179

                ' Cases 179 to 198 pass True as the second argument to each Z-axis getter, the
                ' same on both sides, so the two readings are taken the same way.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleText(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleText(wg.PartStart, True)
            Case 180
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisFontName(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisFontName(wg.PartStart, True)
            Case 181
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisFontSize(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisFontSize(wg.PartStart, True)
            Case 182
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleOrientation(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleOrientation(wg.PartStart, True)
            Case 183
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleHorizontalAlignment(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleHorizontalAlignment(wg.PartStart, True)
            Case 184
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleVerticalAlignment(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleVerticalAlignment(wg.PartStart, True)
            Case 185
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZaxisMinimumScale(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZaxisMinimumScale(wg.PartStart, True)
            Case 186
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZaxisMaximumScale(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZaxisMaximumScale(wg.PartStart, True)
            Case 187
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZaxisMajorUnit(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZaxisMajorUnit(wg.PartStart, True)
            Case 188
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZaxisMinorUnit(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZaxisMinorUnit(wg.PartStart, True)
            Case 189

                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondTitleText(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondTitleText(wg.PartStart, True)
            Case 190
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondFontName(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondFontName(wg.PartStart, True)
            Case 191
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondFontSize(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondFontSize(wg.PartStart, True)
            Case 192
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleSecondOrientation(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleSecondOrientation(wg.PartStart, True)
            Case 193
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleSecondHorizontalAlignment(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleSecondHorizontalAlignment(wg.PartStart, True)
            Case 194
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisTitleSecondVerticalAlignment(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisTitleSecondVerticalAlignment(wg.PartStart, True)
            Case 195
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondMinimumScale(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondMinimumScale(wg.PartStart, True)
            Case 196
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondMaximumScale(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondMaximumScale(wg.PartStart, True)
            Case 197
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondMajorUnit(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondMajorUnit(wg.PartStart, True)
            Case 198
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisSecondMinorUnit(wg.PartStart, True)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisSecondMinorUnit(wg.PartStart, True)

            Case 199
                ' Cases 199 to 201, and later 217 to 220 and 277, pass wg.PartEnd as the second
                ' argument of the series getters instead of a cell position.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionName(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionName(wg.PartStart, wg.PartEnd)
            Case 200
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionFormula(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionFormula(wg.PartStart, wg.PartEnd)
            Case 201
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsShowValue(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsShowValue(wg.PartStart, wg.PartEnd)
            Case 202
                ' The pivot-field getters take row1 and col1 alongside the sheet index; row2 and
                ' col2 are not used.
                Judge_ExcelArticle.Anstest = cw.GetSheetPivotFieldName(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetPivotFieldName(wg.PartStart, wg.row1, wg.col1)

            Case 203
                Judge_ExcelArticle.Anstest = cw.GetSheetPivotTableSourceData(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetPivotTableSourceData(wg.PartStart)

            Case 204
                ' Cases that assign a helper's result replace the whole return value, including
                ' the initial "t2" in Anstest2. AnsFlag is still recomputed from the helper's
                ' Anstest and Anstest2 after the Select.
                Judge_ExcelArticle = JudgeSheetCellsformula(cw, cw2, wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 205
                myc = cw.getCellsMergeCells(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myc2 = cw2.getCellsMergeCells(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye = mye & cw.getCellsHorizontalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye2 = mye2 & cw2.getCellsHorizontalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                ' Merge state and horizontal alignment are concatenated per side, so both parts
                ' must agree unless the exception below applies.
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

                If Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest2 Then
                Else
                    ' When the concatenations differ, check_AlignCenterAcrossSelection may still
                    ' treat the pair as equivalent. Anstest2 is then rebuilt from the cw2 parts
                    ' and copied into Anstest so the final comparison succeeds; otherwise the
                    ' mismatch stands.
                    If check_AlignCenterAcrossSelection(myc, myc2, mye, mye2) Then
                        Judge_ExcelArticle.Anstest2 = myc2 & mye2
                        Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest2
                    Else
                        '審題= 合併後置中   =跨欄置中
                    End If
                End If


            Case 206
                ' The cell-by-cell helper stops at the first cell whose displayed text differs and
                ' puts that cell's label before the cw text in Anstest.
                Judge_ExcelArticle = JudgeSheetCellsText(cw, cw2, wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 207
                myc = cw.getCellsFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myc2 = cw2.getCellsFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye = cw.getCellsFontItalic(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye2 = cw2.getCellsFontItalic(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                ' Cases 207 to 210, 212 and 213 join two or three readings per side into one
                ' string. The case passes only if every part matches, and the result does not say
                ' which part failed.
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

            Case 208
                myc = cw.GetPageSetupPaperSize(wg.PartStart)
                myc2 = cw2.GetPageSetupPaperSize(wg.PartStart)
                mye = cw.GetPageSetupOrientation(wg.PartStart)
                mye2 = cw2.GetPageSetupOrientation(wg.PartStart)
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

            Case 209
                myc = cw.GetPageSetupLeftMargin(wg.PartStart)
                myc2 = cw2.GetPageSetupLeftMargin(wg.PartStart)
                mye = cw.GetPageSetupRightMargin(wg.PartStart)
                mye2 = cw2.GetPageSetupRightMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

            Case 210
                myc = cw.GetPageSetupTopMargin(wg.PartStart)
                myc2 = cw2.GetPageSetupTopMargin(wg.PartStart)
                mye = cw.GetPageSetupBottomMargin(wg.PartStart)
                mye2 = cw2.GetPageSetupBottomMargin(wg.PartStart)
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

            Case 211


                ' Case 211 reads one number-format string for the whole range. Case 270 does the
                ' same through the NotMinus getter, and cases 268 and 271 apply these getters to a
                ' list of ranges.
                Judge_ExcelArticle.Anstest = cw.getCellsNumberFormatLocal(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsNumberFormatLocal(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 212
                myc = cw.getCellsBorderLineStyleEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myc2 = cw2.getCellsBorderLineStyleEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye = cw.getCellsBorderWeightEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye2 = cw2.getCellsBorderWeightEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.getCellsBorderColorEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.getCellsBorderColorEdge(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 213
                myc = cw.getCellsBorderLineStyleInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myc2 = cw2.getCellsBorderLineStyleInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye = cw.getCellsBorderWeightInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                mye2 = cw2.getCellsBorderWeightInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest = myc & mye
                Judge_ExcelArticle.Anstest2 = myc2 & mye2

                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.getCellsBorderColorInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.getCellsBorderColorInside(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)


            Case 216
                ' Select Case matches by value, so listing 216, 215 and 214 out of order does not
                ' change which branch runs.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartHasLegend(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartHasLegend(wg.PartStart)

            Case 215
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontUnderline(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontUnderline(wg.PartStart)

            Case 214
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleFontColor(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleFontColor(wg.PartStart)

            Case 217
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsFontName(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsFontName(wg.PartStart, wg.PartEnd)

            Case 218
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsFontSize(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsFontSize(wg.PartStart, wg.PartEnd)

            Case 219
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsNumberFormatLocal(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsNumberFormatLocal(wg.PartStart, wg.PartEnd)

            Case 220
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsShowPercentage(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsShowPercentage(wg.PartStart, wg.PartEnd)

            Case 221
                ' Header and footer are concatenated per side, so a difference in either fails the
                ' case.
                Judge_ExcelArticle.Anstest = cw.GetPageSetupCenterHeader(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupCenterHeader(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetPageSetupCenterFooter(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetPageSetupCenterFooter(wg.PartStart)
            Case 222
                Judge_ExcelArticle.Anstest = cw.getCellsInteriorPatternColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsInteriorPatternColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 223

                Judge_ExcelArticle.Anstest = cw.getCellsBorderLineStyleEdgeBottom(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderLineStyleEdgeBottom(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 224
                Judge_ExcelArticle.Anstest = cw.getCellsBorderLineStyleEdgeRight(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsBorderLineStyleEdgeRight(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 225
                Judge_ExcelArticle.Anstest = cw.GetSheetChartZAxisHasMajorGridlines(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartZAxisHasMajorGridlines(wg.PartStart)
            Case 226
                Judge_ExcelArticle.Anstest = cw.GetSheetChartXaxisTitleVerticalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartXaxisTitleVerticalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartXaxisTitleHorizontalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartXaxisTitleHorizontalAlignment(wg.PartStart)
            Case 227
                Judge_ExcelArticle.Anstest = cw.GetSheetChartTitleHorizontalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartTitleVerticaAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartTitleHorizontalAlignment(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartTitleVerticaAlignment(wg.PartStart)
            Case 267
                ' Cases 267, 268, 271, 273 and 275 take their ranges from wg.findText2 instead of
                ' the row and column fields; the format is parsed in the helpers below.
                Judge_ExcelArticle = JudgeSheetCellsAreaformula(cw, cw2, wg.PartStart, wg.findText2)

            Case 268
                Judge_ExcelArticle = JudgeSheetCellsAreaNumberFormatLocal(cw, cw2, wg.PartStart, wg.findText2)

            Case 269

                ' Column widths use only col1 and col2, and row heights in case 279 only row1 and
                ' row2, both on sheet PartStart.
                Judge_ExcelArticle.Anstest = cw.GetSheetsColumnWidth(wg.PartStart, wg.col1, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetsColumnWidth(wg.PartStart, wg.col1, wg.col2)
            Case 270

                Judge_ExcelArticle.Anstest = cw.getCellsNumberFormatLocalNotMinus(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsNumberFormatLocalNotMinus(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 271
                Judge_ExcelArticle = JudgeSheetCellsAreaNumberFormatLocalNotMinus(cw, cw2, wg.PartStart, wg.findText2)

            Case 272
                ' Case 272 uses no field of wg and compares every sheet name of both sides.
                Judge_ExcelArticle = JudgeSheetsNames(cw, cw2)

            Case 273
                Judge_ExcelArticle = JudgeSheetCellsAreaText(cw, cw2, wg.PartStart, wg.findText2)
            Case 274

                ' Fit-to-pages wide and tall are concatenated per side, so both settings must
                ' match.
                Judge_ExcelArticle.Anstest = cw.GetPageSetupFitToPagesWide(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetPageSetupFitToPagesTall(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupFitToPagesWide(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetPageSetupFitToPagesTall(wg.PartStart)
            Case 275
                Judge_ExcelArticle = JudgeSheetCellsAreaBorderLineStyleEdgeBottom(cw, cw2, wg.PartStart, wg.findText2)

            Case 276
                Judge_ExcelArticle.Anstest = cw.GetSheetPivotTallesNullString(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetPivotTallesNullString(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 277

                ' The category-name, percentage and value flags of series PartEnd are concatenated
                ' in that order for each side.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowPercentage(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowPercentage(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowValue(wg.PartStart, wg.PartEnd)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowValue(wg.PartStart, wg.PartEnd)
            Case 278
                ' Case 278 passes wg.row1 as the series index for the chart fingerprint, not as a
                ' row.
                Judge_ExcelArticle = JudgeSheetChartCopy(cw, cw2, wg.PartStart, wg.row1)

            Case 279
                Judge_ExcelArticle.Anstest = cw.GetSheetsRowHeight(wg.PartStart, wg.row1, wg.row2)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetsRowHeight(wg.PartStart, wg.row1, wg.row2)
            Case 280
                Judge_ExcelArticle.Anstest = cw.getCellsInteriorColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_ExcelArticle.Anstest2 = cw2.getCellsInteriorColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)

            Case 281
                ' Calculation, function and name of the pivot field at row1, col1 are concatenated
                ' in that order per side.
                Judge_ExcelArticle.Anstest = cw.GetSheetPivotFieldCalculation(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetPivotFieldFunction(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetPivotFieldName(wg.PartStart, wg.row1, wg.col1)

                Judge_ExcelArticle.Anstest2 = cw2.GetSheetPivotFieldCalculation(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetPivotFieldFunction(wg.PartStart, wg.row1, wg.col1)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetPivotFieldName(wg.PartStart, wg.row1, wg.col1)
            Case 282
                ' Cases 282 and 283 treat row1 to row2 as a span of series indexes and stop at the
                ' first series that differs.
                Judge_ExcelArticle = JudgeSheetChartSeriesCollectionFormula(cw, cw2, wg.PartStart, wg.row1, wg.row2)

            Case 283
                Judge_ExcelArticle = JudgeSheetChartSeriesCollectionDataLabelsShow(cw, cw2, wg.PartStart, wg.row1, wg.row2)

            Case 284

                ' The Category and Type tick-label font sizes, and in case 285 the font names, are
                ' concatenated per side.
                Judge_ExcelArticle.Anstest = cw.GetSheetChartAxisCategoryTickLabelFontSize(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartAxisTypeTickLabelFontSize(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartAxisCategoryTickLabelFontSize(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartAxisTypeTickLabelFontSize(wg.PartStart)
            Case 285
                Judge_ExcelArticle.Anstest = cw.GetSheetChartAxisCategoryTickLabelFontName(wg.PartStart)
                Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest & cw.GetSheetChartAxisTypeTickLabelFontName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartAxisCategoryTickLabelFontName(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = Judge_ExcelArticle.Anstest2 & cw2.GetSheetChartAxisTypeTickLabelFontName(wg.PartStart)
            Case 286
                'CellsRowsInteriorColor
                Judge_ExcelArticle = JudgeCellsRowsInteriorColor(cw, cw2, wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 287
                Judge_ExcelArticle.Anstest = cw.GetPageSetupTitleColumnsTitleRows(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetPageSetupTitleColumnsTitleRows(wg.PartStart)
            Case 288
                'SheetsRowsPageBreak
                Judge_ExcelArticle = JudgeSheetsRowsPageBreak(cw, cw2, wg.PartStart, wg.row1, wg.row2)
            Case 289
                Judge_ExcelArticle.Anstest = cw.GetSheetChartFillType(wg.PartStart)
                Judge_ExcelArticle.Anstest2 = cw2.GetSheetChartFillType(wg.PartStart)

            Case 292
                ' Case 292 compares formulas leniently: differing formulas can pass when their
                ' leading two thirds agree and the displayed cell text is equal.
                Judge_ExcelArticle = JudgeSheetCellsformulaHelf(cw, cw2, wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
        End Select

        ' AnsFlag is True exactly when the final Anstest and Anstest2 strings are equal, after
        ' whatever adjustments the chosen case made.
        Judge_ExcelArticle.AnsFlag = IIf(Judge_ExcelArticle.Anstest = Judge_ExcelArticle.Anstest2, True, False)
        Exit Function
L1:
        ' The message shows only the article ID. The partly filled result is returned with AnsFlag
        ' still False because the comparison above was skipped.
        MsgBox("myArticleID" & articleID)
        Exit Function
    End Function


    ''' <summary>
    ''' Scans the rectangle r1,c1 to r2,c2 row by row, left to right, comparing the displayed text
    ''' of each cell on the same sheet of cw and cw2. At the first difference Anstest becomes the
    ''' label from cw.Alphabet_NumeralConvert(c) and the row number, then a colon and the cw text.
    ''' If every cell matches, the last compared pair is left equal; an empty rectangle leaves both
    ''' fields as empty strings.
    ''' </summary>
    Private Function JudgeSheetCellsText(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As ownWordAns
        Dim r, c As Integer

        r = r1
        c = c1
        JudgeSheetCellsText.Anstest = ""
        JudgeSheetCellsText.Anstest2 = ""

        Do While r <= r2
            c = c1
            Do While c <= c2
                JudgeSheetCellsText.Anstest = cw.GetCellText(sheetIndex, r, c)
                JudgeSheetCellsText.Anstest2 = cw2.GetCellText(sheetIndex, r, c)
                If JudgeSheetCellsText.Anstest = JudgeSheetCellsText.Anstest2 Then
                Else
                    JudgeSheetCellsText.Anstest = cw.Alphabet_NumeralConvert(c) & r.ToString & ":" & JudgeSheetCellsText.Anstest
                    ' Exit Do leaves only the column loop; the row loop then stops through the
                    ' inequality test that follows it.
                    Exit Do
                End If
                c = c + 1
            Loop
            If JudgeSheetCellsText.Anstest <> JudgeSheetCellsText.Anstest2 Then Exit Do
            r = r + 1
        Loop

    End Function

    ''' <summary>
    ''' Same scan as JudgeSheetCellsText but over getCellFormula, so a cell passes only when its two
    ''' formula strings are identical. The first differing cell's label and cw formula end up in
    ''' Anstest.
    ''' </summary>
    Private Function JudgeSheetCellsformula(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Integer, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As ownWordAns
        Dim r, c As Integer

        r = r1
        c = c1
        JudgeSheetCellsformula.Anstest = ""
        JudgeSheetCellsformula.Anstest2 = ""

        Do While r <= r2
            c = c1
            Do While c <= c2
                JudgeSheetCellsformula.Anstest = cw.getCellFormula(sheetIndex, r, c)
                JudgeSheetCellsformula.Anstest2 = cw2.getCellFormula(sheetIndex, r, c)
                If JudgeSheetCellsformula.Anstest = JudgeSheetCellsformula.Anstest2 Then
                Else
                    JudgeSheetCellsformula.Anstest = cw.Alphabet_NumeralConvert(c) & r.ToString & ":" & JudgeSheetCellsformula.Anstest
                    Exit Do
                End If
                c = c + 1
            Loop
            If JudgeSheetCellsformula.Anstest <> JudgeSheetCellsformula.Anstest2 Then Exit Do
            r = r + 1
        Loop

    End Function

    ''' <summary>
    ''' Lenient formula comparison over the rectangle, row by row. A cell passes if its formulas are
    ''' identical, or if their leading lenF2 characters and their displayed texts both agree. An
    ''' empty cw formula, or a text mismatch, sets myF and the range label is prefixed to Anstest. A
    ''' differing prefix ends the scan with the two raw formulas left in place.
    ''' </summary>
    Private Function JudgeSheetCellsformulaHelf(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Integer, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As ownWordAns
        Dim r, c As Integer
        Dim mf, mf2 As String
        mf = ""
        mf2 = ""
        Dim lenF, lenF2 As Long
        ' myF is set on the two labelled failure paths and never cleared; after each column loop
        ' it decides whether the range label is prefixed.
        Dim myF As Boolean
        r = r1
        c = c1
        lenF = 0
        lenF2 = 0
        myF = False

        JudgeSheetCellsformulaHelf.Anstest = ""
        JudgeSheetCellsformulaHelf.Anstest2 = ""

        Do While r <= r2
            c = c1
            Do While c <= c2
                JudgeSheetCellsformulaHelf.Anstest = cw.getCellFormula(sheetIndex, r, c)
                JudgeSheetCellsformulaHelf.Anstest2 = cw2.getCellFormula(sheetIndex, r, c)
                ' An empty cw formula fails the cell before any comparison, even when the cw2
                ' formula is empty too, and Anstest is replaced with a fixed message.
                If Len(JudgeSheetCellsformulaHelf.Anstest) = 0 Then
                    JudgeSheetCellsformulaHelf.Anstest = "沒有公式"
                    myF = True
                    Exit Do
                End If
                If JudgeSheetCellsformulaHelf.Anstest = JudgeSheetCellsformulaHelf.Anstest2 Then
                Else
                    ' Each bound is two thirds of a length, computed as a Double and rounded when
                    ' stored in the Long: length 11 gives 7.33, stored as 7, and length 9 gives 6.
                    ' Capping lenF2 at lenF compares the shorter of the two prefixes.
                    lenF = Len(JudgeSheetCellsformulaHelf.Anstest) * 2 / 3
                    lenF2 = Len(JudgeSheetCellsformulaHelf.Anstest2) * 2 / 3
                    If lenF2 > lenF Then
                        lenF2 = lenF
                    End If
                    ' lenF is at least 1 here because an empty cw formula was handled above, so
                    ' lenF2 is 0 only when the cw2 formula is empty; that is reported like a
                    ' missing formula.
                    If lenF2 = 0 Then
                        JudgeSheetCellsformulaHelf.Anstest = "沒有公式"
                        myF = True
                        Exit Do
                    End If
                    ' The displayed text of cell r, c is compared only when the prefixes agree;
                    ' different text ends the scan with myF set, the same text accepts the cell
                    ' (Anstest takes the cw2 formula). Different prefixes end the scan.
                    If Left(JudgeSheetCellsformulaHelf.Anstest, lenF2) = Left(JudgeSheetCellsformulaHelf.Anstest2, lenF2) Then
                        ' Example: "=SUM(A1:A5)" against "=SUM(A1:A6)", both 11 characters,
                        ' compare their first 7, "=SUM(A1". These agree, so the displayed text
                        ' read here decides the cell.
                        mf = cw.GetCellText(sheetIndex, r, c).ToString
                        mf2 = cw2.GetCellText(sheetIndex, r, c).ToString

                        If mf <> mf2 Then
                            myF = True
                            Exit Do
                        End If
                        ' With the formulas made equal, the inequality test after the column loop
                        ' lets the scan go on to the next row.
                        JudgeSheetCellsformulaHelf.Anstest = JudgeSheetCellsformulaHelf.Anstest2
                    Else
                        Exit Do
                    End If

                End If
                c = c + 1
            Loop
            If myF Then
                ' The label is built from c1 and r1, the first corner of the rectangle rather than
                ' the failing cell, and has no colon between label and text.
                JudgeSheetCellsformulaHelf.Anstest = cw.Alphabet_NumeralConvert(c1) & r1.ToString & JudgeSheetCellsformulaHelf.Anstest
            End If
            If JudgeSheetCellsformulaHelf.Anstest <> JudgeSheetCellsformulaHelf.Anstest2 Then Exit Do
            r = r + 1
        Loop

    End Function
    ''' <summary>
    ''' Checks formulas over a list of rectangles in mytext2. Ranges are separated by "=" and each
    ''' is "row,col~row,col", so "2,3~4,5=7,1~7,2" covers rows 2 to 4 in columns 3 to 5, then row 7
    ''' in columns 1 and 2. Cells are compared one by one in row order. The first difference returns
    ''' at once, with the cell label and cw formula in Anstest and Anstest2 emptied.
    ''' </summary>
    Private Function JudgeSheetCellsAreaformula(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, mytext2 As String) As ownWordAns
        Dim findText As String
        findText = mytext2

        Dim RngArr() As String
        Dim RngItem As String    ' = "0,0~1,1"

        Dim strArr1() As String
        Dim strArr2() As String
        Dim strArr3() As String
        Dim myr, myc As Integer
        Dim G, H, I, J As Integer

        ' An item without "~", or with a part CInt cannot convert, raises an error through the
        ' array index or the conversion. An empty mytext2 is one such item, and the error reaches
        ' the handler in Judge_ExcelArticle.
        RngArr = findText.Split("=")
        J = 0
        myc = 0
        For Each RngItem In RngArr   ' "0,0~1,1"
            strArr1 = RngItem.Split("~")
            strArr2 = strArr1(0).Split(",")
            strArr3 = strArr1(1).Split(",")

            G = CInt(strArr2(0)) : I = CInt(strArr2(1))
            H = CInt(strArr3(0)) : J = CInt(strArr3(1))
            myr = G
            Do While myr <= H
                myc = I
                Do While myc <= J
                    JudgeSheetCellsAreaformula.Anstest = cw.getCellFormula(sheetIndex, myr, myc)
                    JudgeSheetCellsAreaformula.Anstest2 = cw2.getCellFormula(sheetIndex, myr, myc)
                    If JudgeSheetCellsAreaformula.Anstest = JudgeSheetCellsAreaformula.Anstest2 Then
                    Else
                        JudgeSheetCellsAreaformula.Anstest = cw.Alphabet_NumeralConvert(myc) & myr.ToString & ":" & JudgeSheetCellsAreaformula.Anstest
                        ' Emptying Anstest2 marks the failure whatever the cw2 value was, and the
                        ' early Exit Function skips any ranges left in the list.
                        JudgeSheetCellsAreaformula.Anstest2 = ""
                        Exit Function
                    End If
                    myc = myc + 1
                Loop
                myr = myr + 1
            Loop
        Next

    End Function
    ''' <summary>
    ''' Same range-list walk as JudgeSheetCellsAreaformula, comparing displayed cell text instead of
    ''' formulas.
    ''' </summary>
    Private Function JudgeSheetCellsAreaText(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, mytext2 As String) As ownWordAns
        Dim findText As String
        findText = mytext2

        Dim RngArr() As String
        Dim RngItem As String    ' = "0,0~1,1"

        Dim strArr1() As String
        Dim strArr2() As String
        Dim strArr3() As String
        Dim myr, myc As Integer
        Dim G, H, I, J As Integer

        RngArr = findText.Split("=")
        J = 0
        myc = 0
        For Each RngItem In RngArr   ' "0,0~1,1"
            strArr1 = RngItem.Split("~")
            strArr2 = strArr1(0).Split(",")
            strArr3 = strArr1(1).Split(",")

            G = CInt(strArr2(0)) : I = CInt(strArr2(1))
            H = CInt(strArr3(0)) : J = CInt(strArr3(1))
            myr = G
            Do While myr <= H
                myc = I
                Do While myc <= J
                    JudgeSheetCellsAreaText.Anstest = cw.GetCellText(sheetIndex, myr, myc)
                    JudgeSheetCellsAreaText.Anstest2 = cw2.GetCellText(sheetIndex, myr, myc)
                    If JudgeSheetCellsAreaText.Anstest = JudgeSheetCellsAreaText.Anstest2 Then
                    Else
                        JudgeSheetCellsAreaText.Anstest = cw.Alphabet_NumeralConvert(myc) & myr.ToString & ":" & JudgeSheetCellsAreaText.Anstest
                        JudgeSheetCellsAreaText.Anstest2 = ""
                        Exit Function
                    End If
                    myc = myc + 1
                Loop
                myr = myr + 1
            Loop
        Next

    End Function

    ''' <summary>
    ''' For each rectangle in the same "r,c~r,c" list, asks each side for one number-format reading
    ''' of the whole rectangle rather than cell by cell. The first rectangle whose readings differ
    ''' is labelled by its top-left cell (column I, row G) and ends the loop with Anstest2 emptied.
    ''' If all agree, the last pair is left equal.
    ''' </summary>
    Private Function JudgeSheetCellsAreaNumberFormatLocal(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, mytext2 As String) As ownWordAns
        Dim findText As String
        findText = mytext2

        Dim RngArr() As String
        Dim RngItem As String    ' = "0,0~1,1"

        Dim strArr1() As String
        Dim strArr2() As String
        Dim strArr3() As String

        Dim G, H, I, J As Integer

        RngArr = findText.Split("=")
        For Each RngItem In RngArr   ' "0,0~1,1"
            strArr1 = RngItem.Split("~")
            strArr2 = strArr1(0).Split(",")
            strArr3 = strArr1(1).Split(",")

            G = CInt(strArr2(0)) : I = CInt(strArr2(1))
            H = CInt(strArr3(0)) : J = CInt(strArr3(1))
            JudgeSheetCellsAreaNumberFormatLocal.Anstest = cw.getCellsNumberFormatLocal(sheetIndex, G, I, H, J)
            JudgeSheetCellsAreaNumberFormatLocal.Anstest2 = cw2.getCellsNumberFormatLocal(sheetIndex, G, I, H, J)
            If JudgeSheetCellsAreaNumberFormatLocal.Anstest <> JudgeSheetCellsAreaNumberFormatLocal.Anstest2 Then
                JudgeSheetCellsAreaNumberFormatLocal.Anstest = cw.Alphabet_NumeralConvert(I) & G.ToString & ":" & JudgeSheetCellsAreaNumberFormatLocal.Anstest
                JudgeSheetCellsAreaNumberFormatLocal.Anstest2 = ""
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Same per-rectangle loop as JudgeSheetCellsAreaNumberFormatLocal, except that both sides are
    ''' read through getCellsNumberFormatLocalNotMinus.
    ''' </summary>
    Private Function JudgeSheetCellsAreaNumberFormatLocalNotMinus(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, mytext2 As String) As ownWordAns
        Dim findText As String
        findText = mytext2

        Dim RngArr() As String
        Dim RngItem As String    ' = "0,0~1,1"

        Dim strArr1() As String
        Dim strArr2() As String
        Dim strArr3() As String

        Dim G, H, I, J As Integer

        RngArr = findText.Split("=")
        For Each RngItem In RngArr   ' "0,0~1,1"
            strArr1 = RngItem.Split("~")
            strArr2 = strArr1(0).Split(",")
            strArr3 = strArr1(1).Split(",")

            G = CInt(strArr2(0)) : I = CInt(strArr2(1))
            H = CInt(strArr3(0)) : J = CInt(strArr3(1))
            JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest = cw.getCellsNumberFormatLocalNotMinus(sheetIndex, G, I, H, J)
            JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest2 = cw2.getCellsNumberFormatLocalNotMinus(sheetIndex, G, I, H, J)
            If JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest <> JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest2 Then
                JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest = cw.Alphabet_NumeralConvert(I) & G.ToString & ":" & JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest
                JudgeSheetCellsAreaNumberFormatLocalNotMinus.Anstest2 = ""
                Exit For
            End If
        Next

    End Function


    ''' <summary>
    ''' Same per-rectangle loop, comparing getCellsBorderLineStyleEdgeBottom for each range of the
    ''' list.
    ''' </summary>
    Private Function JudgeSheetCellsAreaBorderLineStyleEdgeBottom(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, mytext2 As String) As ownWordAns
        Dim findText As String
        findText = mytext2

        Dim RngArr() As String
        Dim RngItem As String    ' = "0,0~1,1"

        Dim strArr1() As String
        Dim strArr2() As String
        Dim strArr3() As String

        Dim G, H, I, J As Integer

        RngArr = findText.Split("=")

        For Each RngItem In RngArr   ' "0,0~1,1"
            strArr1 = RngItem.Split("~")
            strArr2 = strArr1(0).Split(",")
            strArr3 = strArr1(1).Split(",")

            G = CInt(strArr2(0)) : I = CInt(strArr2(1))
            H = CInt(strArr3(0)) : J = CInt(strArr3(1))
            JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest = cw.getCellsBorderLineStyleEdgeBottom(sheetIndex, G, I, H, J)
            JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest2 = cw2.getCellsBorderLineStyleEdgeBottom(sheetIndex, G, I, H, J)
            If JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest <> JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest2 Then
                JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest = cw.Alphabet_NumeralConvert(I) & G.ToString & ":" & JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest
                JudgeSheetCellsAreaBorderLineStyleEdgeBottom.Anstest2 = ""
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Compares the sheet counts first, then each sheet name by index from 1 up to the count. A
    ''' count mismatch returns a fixed message with Anstest2 left empty. The first differing name
    ''' returns a message holding the cw name and the cw2 name; if all match, the last pair of names
    ''' is left equal.
    ''' </summary>
    Private Function JudgeSheetsNames(cw As clsExcelLib, cw2 As clsExcelLib) As ownWordAns
        Dim oriSheets, currentSheets As Long
        Dim ix As Long
        JudgeSheetsNames.Anstest = ""
        JudgeSheetsNames.Anstest2 = ""
        oriSheets = cw.GetSheetsCount()
        currentSheets = cw2.GetSheetsCount()
        ix = 1
        ' Testing oriSheets = 0 keeps two sides with no sheets from passing, since the loop would
        ' not run and both fields would stay empty and equal.
        If oriSheets <> currentSheets Or oriSheets = 0 Then
            JudgeSheetsNames.Anstest = "表單個數不一致"
            Exit Function
        End If
        Do While ix <= currentSheets
            ' Indexes run from 1 to currentSheets, the same index on both sides, so a reordered
            ' sheet counts as a name mismatch.
            JudgeSheetsNames.Anstest = cw.GetSheetsName(ix)
            JudgeSheetsNames.Anstest2 = cw2.GetSheetsName(ix)
            If JudgeSheetsNames.Anstest <> JudgeSheetsNames.Anstest2 Then
                JudgeSheetsNames.Anstest = "表單名稱:" & JudgeSheetsNames.Anstest & ",未改為:" & JudgeSheetsNames.Anstest2
                Exit Function
            End If
            ix = ix + 1
        Loop

    End Function

    ''' <summary>
    ''' Builds one string per side from the formula of series itemIndex, the chart type, the three
    ''' data-label flags, the legend flag, the chart title and the chart name. The title font size
    ''' is appended last, under the same 3 percent tolerance as case 167. When that tolerance
    ''' accepts, the cw size is replaced by the cw2 size so the appended parts match.
    ''' </summary>
    Private Function JudgeSheetChartCopy(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, itemIndex As Integer) As ownWordAns
        Dim mt, mt2 As String
        mt = ""
        mt2 = ""
        JudgeSheetChartCopy.Anstest2 = ""
        JudgeSheetChartCopy.Anstest = cw.GetSheetChartSeriesCollectionFormula(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartType(sheetIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowPercentage(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowValue(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartHasLegend(sheetIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartTitleText(sheetIndex)
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & cw.GetSheetChartName(sheetIndex)


        JudgeSheetChartCopy.Anstest2 = cw2.GetSheetChartSeriesCollectionFormula(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartType(sheetIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowPercentage(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowValue(sheetIndex, itemIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartHasLegend(sheetIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartTitleText(sheetIndex)
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & cw2.GetSheetChartName(sheetIndex)
        mt2 = cw2.GetSheetChartTitleFontSize(sheetIndex)
        mt = cw.GetSheetChartTitleFontSize(sheetIndex)
        If mt = mt2 Then
        Else
            If check_CharttitleFontSize(mt, mt2) Then
                mt = mt2
            End If
        End If
        JudgeSheetChartCopy.Anstest = JudgeSheetChartCopy.Anstest & mt
        JudgeSheetChartCopy.Anstest2 = JudgeSheetChartCopy.Anstest2 & mt2
    End Function

    ''' <summary>
    ''' Walks series indexes r1 to r2 and compares their formulas. The first mismatch returns a
    ''' fixed message in Anstest and an empty Anstest2. With r1 greater than r2 nothing is read and
    ''' neither field is assigned here.
    ''' </summary>
    Private Function JudgeSheetChartSeriesCollectionFormula(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, r1 As Integer, r2 As Integer) As ownWordAns
        Dim itemIndex As Integer
        For itemIndex = r1 To r2
            JudgeSheetChartSeriesCollectionFormula.Anstest = cw.GetSheetChartSeriesCollectionFormula(sheetIndex, itemIndex)
            JudgeSheetChartSeriesCollectionFormula.Anstest2 = cw2.GetSheetChartSeriesCollectionFormula(sheetIndex, itemIndex)
            If JudgeSheetChartSeriesCollectionFormula.Anstest <> JudgeSheetChartSeriesCollectionFormula.Anstest2 Then
                JudgeSheetChartSeriesCollectionFormula.Anstest2 = ""
                JudgeSheetChartSeriesCollectionFormula.Anstest = "來源資料不符"
                Exit Function
            End If
        Next
    End Function


    ''' <summary>
    ''' For each series from r1 to r2, concatenates the category-name, percentage and value flags
    ''' per side. It stops at the first series whose strings differ, setting a fixed message and an
    ''' empty Anstest2.
    ''' </summary>
    Private Function JudgeSheetChartSeriesCollectionDataLabelsShow(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, r1 As Integer, r2 As Integer) As ownWordAns
        Dim itemIndex As Integer
        For itemIndex = r1 To r2
            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest = cw.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(sheetIndex, itemIndex)
            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 = cw2.GetSheetChartSeriesCollectionDataLabelsShowCategoryName(sheetIndex, itemIndex)

            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest = JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowPercentage(sheetIndex, itemIndex)
            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 = JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowPercentage(sheetIndex, itemIndex)
            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest = JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest & cw.GetSheetChartSeriesCollectionDataLabelsShowValue(sheetIndex, itemIndex)
            JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 = JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 & cw2.GetSheetChartSeriesCollectionDataLabelsShowValue(sheetIndex, itemIndex)


            If JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest <> JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 Then
                JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest2 = ""
                JudgeSheetChartSeriesCollectionDataLabelsShow.Anstest = "圖表內容類別顯示不符"
                Exit Function
            End If
        Next


    End Function

    ''' <summary>
    ''' Works in two passes. The first compares the interior colour of each row r1 to r2 over
    ''' columns c1 to c2. The second adds one row above (when r1 &gt; 1), one row below and one
    ''' column to the right, so colour outside the range on one side also fails, with its own
    ''' message. Example: r1=3, r2=5, c1=2, c2=4 checks rows 3–5 in columns 2–4, then rows 2–6 in
    ''' columns 2–5.
    ''' </summary>
    Private Function JudgeCellsRowsInteriorColor(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As ownWordAns

        Dim itemIndex As Integer
        For itemIndex = r1 To r2
            JudgeCellsRowsInteriorColor.Anstest = cw.getCellsInteriorColor(sheetIndex, itemIndex, c1, itemIndex, c2)
            JudgeCellsRowsInteriorColor.Anstest2 = cw2.getCellsInteriorColor(sheetIndex, itemIndex, c1, itemIndex, c2)
            If JudgeCellsRowsInteriorColor.Anstest <> JudgeCellsRowsInteriorColor.Anstest2 Then
                JudgeCellsRowsInteriorColor.Anstest2 = ""
                JudgeCellsRowsInteriorColor.Anstest = "圖表背景顏色不符"
                Exit Function
            End If
        Next
        ' Row 1 has no row above it, so there the extended pass starts at r1 itself.
        If r1 > 1 Then
            itemIndex = r1 - 1
        Else
            itemIndex = r1
        End If

        Do While itemIndex <= r2 + 1
            JudgeCellsRowsInteriorColor.Anstest = cw.getCellsInteriorColor(sheetIndex, itemIndex, c1, itemIndex, c2 + 1)
            JudgeCellsRowsInteriorColor.Anstest2 = cw2.getCellsInteriorColor(sheetIndex, itemIndex, c1, itemIndex, c2 + 1)
            If JudgeCellsRowsInteriorColor.Anstest <> JudgeCellsRowsInteriorColor.Anstest2 Then
                JudgeCellsRowsInteriorColor.Anstest2 = ""
                JudgeCellsRowsInteriorColor.Anstest = "圖表背景顏色不符(顏色超出範圍)"
                Exit Function
            End If
            itemIndex = itemIndex + 1
        Loop


    End Function

    ''' <summary>
    ''' Compares the page-break reading of each row from r1 to r2. At the first row that differs it
    ''' returns a fixed message with Anstest2 emptied.
    ''' </summary>
    Private Function JudgeSheetsRowsPageBreak(cw As clsExcelLib, cw2 As clsExcelLib, sheetIndex As Int32, r1 As Integer, r2 As Integer) As ownWordAns
        Dim itemIndex As Integer
        For itemIndex = r1 To r2

            JudgeSheetsRowsPageBreak.Anstest = cw.GetSheetsRowsPageBreak(sheetIndex, itemIndex)
            JudgeSheetsRowsPageBreak.Anstest2 = cw2.GetSheetsRowsPageBreak(sheetIndex, itemIndex)
            If JudgeSheetsRowsPageBreak.Anstest <> JudgeSheetsRowsPageBreak.Anstest2 Then
                JudgeSheetsRowsPageBreak.Anstest2 = ""
                JudgeSheetsRowsPageBreak.Anstest = "表單分頁不符"
                Exit Function
            End If
        Next
    End Function



    ''' <summary>
    ''' Decides whether a merge-plus-alignment pair that differs in both parts still counts as a
    ''' match. It returns True only when cw reports "存儲格合併" with "置中" and cw2 reports "跨欄置中", or cw
    ''' reports "存儲格未合併" with "跨欄置中" and cw2 reports "置中". The cw2 merge string only has to differ
    ''' from the cw one. Every other combination, including a difference in just one part, returns
    ''' False.
    ''' </summary>
    Private Function check_AlignCenterAcrossSelection(myFirst As String, myFirst2 As String, MySecond As String, MySecond2 As String) As Boolean
        Dim ret As Boolean = False
        If MySecond <> MySecond2 And myFirst <> myFirst2 Then

            If myFirst <> myFirst2 Then
                If myFirst = "存儲格合併" Then
                    If MySecond = "置中" And MySecond2 = "跨欄置中" Then
                        ret = True
                    End If
                ElseIf myFirst = "存儲格未合併" Then
                    If MySecond = "跨欄置中" And MySecond2 = "置中" Then
                        ret = True
                    End If
                End If
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Strips "pt" and converts each size to Single by implicit conversion; a value that does not
    ''' convert jumps to L0 and returns False. Both sizes must be positive, and the gap divided by
    ''' mySize2 must be at most 0.03. Example: 12 against 11 gives 1/11, about 0.09, so False; 10.5
    ''' against 10.7 gives about 0.019, so True.
    ''' </summary>
    Private Function check_CharttitleFontSize(mySize As String, mySize2 As String) As Boolean
        Dim mys, mys2 As Single
        check_CharttitleFontSize = False
        On Error GoTo L0

        mys = Replace(mySize, "pt", "")
        mys2 = Replace(mySize2, "pt", "")
        ' Requiring both sizes above zero also keeps the division below from using a zero mys2.
        If mys > 0 And mys2 > 0 Then
            If Math.Abs(mys2 - mys) / mys2 <= 0.03 Then
                check_CharttitleFontSize = True
            End If
        End If
        Exit Function
L0:
        Return False
    End Function
End Module
