' Wraps one Excel automation instance so callers can open a workbook, read its content and
' formatting back as short display strings, save it, and shut Excel down. A constructor starts
' Excel, and an Open method must run next, because nearly every getter reads through the shared
' xlsWorkBook field; Quit closes the workbook and releases the COM references at the end. Getters
' take a 1-based sheet index, plus row and column numbers that Alphabet_NumeralConvert turns into
' A1 addresses, and read one property. Coded values pass through the private Name* helpers, which
' return Chinese labels or fall back to the number as text. Most getters trap any error and return
' an empty string, so "" means both "no value" and "failed"; Save may instead prompt the user and
' retry.
Option Strict Off
Option Explicit On 

Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Public Class clsExcelLib

    ''' <summary>
    ''' Late-bound as Object, so Visible, caption and ErrorCheckingOptions are resolved at run time,
    ''' which Option Strict Off permits. Each constructor fills it with a new Excel instance of its
    ''' own, which stays alive until Quit.
    ''' </summary>
    Dim xlsApp As Object
    ''' <summary>
    ''' Set only by the Open methods. Every getter, Save and SaveAs read through it, so calling them
    ''' before a workbook is open fails into their error path: an empty string, 0, or an exception
    ''' for the save methods.
    ''' </summary>
    Dim xlsWorkBook As Excel.Workbook
    ''' <summary>
    ''' Set by OpenFileAndSheet and OpenSheets and released by Quit. The getters declare a local of
    ''' the same name and never read this field.
    ''' </summary>
    Dim xlsWorkSheet As Excel.Worksheet
    ''' <summary>
    ''' Shared scratch range. Each cell or range getter overwrites it before reading, so no value
    ''' carries over from one call to the next.
    ''' </summary>
    Dim xlsCell As Excel.Range
    Dim xlsDatei As String

    ''' <summary>
    ''' The parameterless form starts its own Excel instance and shows it. Two objects of this class
    ''' never share an instance.
    ''' </summary>
    Sub New()

        xlsApp = New Excel.Application
        xlsApp.Visible = True    '設置為可見

    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, but lets the caller start Excel hidden; for example,
    ''' New clsExcelLib(False) reads files without showing a window.
    ''' </summary>
    Sub New(ByVal visibleFlag As Boolean)

        xlsApp = New Excel.Application
        xlsApp.Visible = visibleFlag
    End Sub
    ''' <summary>
    ''' Can be called at any time after construction to show or hide the same instance, including
    ''' while a workbook is open.
    ''' </summary>
    Sub ExcelVisible(ByVal visibleFlag As Boolean)
        xlsApp.Visible = visibleFlag
    End Sub
    ''' <summary>
    ''' Opens fileName with Excel's default options and selects sheetName into the xlsWorkSheet
    ''' field. An unknown sheet name raises from Worksheets, but by then the workbook is already
    ''' open and held in xlsWorkBook.
    ''' </summary>
    Sub OpenFileAndSheet(ByVal fileName As String, ByVal sheetName As String)
        xlsWorkBook = xlsApp.Workbooks.Open(fileName)
        xlsWorkSheet = xlsWorkBook.Worksheets(sheetName)
    End Sub
    ''' <summary>
    ''' Only the file name and the third positional argument of Workbooks.Open, the read-only flag,
    ''' are passed; the second slot is left to Excel's default. If Open raises, xlsWorkBook keeps
    ''' whatever it held before.
    ''' </summary>
    Sub OpenFile(ByVal FileName As String, ByVal isReadOnly As Boolean, ByVal isVisible As Boolean)

        Dim Missing As Object = Type.Missing
        '開啟excel物件


        '開啟加入試題資料


        xlsWorkBook = xlsApp.Workbooks.Open(FileName, , isReadOnly)

        ' Activates the newly opened workbook, making it the active one in this Excel instance
        ' before visibility is applied.
        xlsWorkBook.Activate()
        xlsApp.Visible = isVisible
    End Sub

    '標題設定
    Sub ExcelCaption(ByVal myCaption As String)
        ' caption is resolved late-bound on the application object, so it sets the title of this
        ' Excel instance's window rather than anything stored in the workbook.
        xlsApp.caption = myCaption
    End Sub


    ''' <summary>
    ''' The password goes in the fifth positional slot of Workbooks.Open, with slots two and four
    ''' left empty. A wrong password raises from Open before the assignment, so xlsWorkBook is not
    ''' replaced.
    ''' </summary>
    Sub OpenFile(ByVal FileName As String, ByVal isReadOnly As Boolean, ByVal isVisible As Boolean, _
                 ByVal PassWord As String)

        Dim Missing As Object = Type.Missing
        '開啟excel物件


        '開啟加入試題資料


        xlsWorkBook = xlsApp.Workbooks.Open(FileName, , isReadOnly, , PassWord)

        xlsWorkBook.Activate()
        xlsApp.Visible = isVisible
    End Sub
    ''' <summary>
    ''' Any failure, such as a bad path, raises to the caller.
    ''' </summary>
    Public Sub SaveAs(ByVal FileName As String) '存檔
        ' On Error GoTo together with Err.GetException turns a COM error from SaveAs into a .NET
        ' exception thrown from L0, instead of leaving it sitting in Err.
        On Error GoTo L0
        Dim Missing As Object = Type.Missing
        ' Uses Excel's default for the file format. After a successful SaveAs the workbook object
        ' refers to the file at FileName, so a later Save writes to that file.
        xlsWorkBook.SaveAs(FileName)
        Exit Sub
L0:
        Throw Err.GetException()
    End Sub
    ''' <summary>
    ''' As with the other SaveAs, any failure raises to the caller.
    ''' </summary>
    Sub SaveAs(ByVal FileName As String, ByVal passWord As String)
        On Error GoTo L0
        Dim Missing As Object = Type.Missing
        Dim fileNameLocal As String
        fileNameLocal = FileName
        ' The password is the third positional SaveAs argument, after the skipped file-format
        ' slot, so the saved copy asks for it when opened.
        xlsWorkBook.SaveAs(fileNameLocal, , passWord)
        Exit Sub
L0:
        Throw Err.GetException()
    End Sub

    ''' <summary>
    ''' Saves in place and loops until the save counts as done. When fennoNortimeOutFlag is False,
    ''' any exception raises to the caller. When True, each failure shows a modal prompt and the
    ''' save is retried after the prompt closes; after the ninth prompt the failure raises too.
    ''' </summary>
    Sub Save(ByVal fennoNortimeOutFlag As Boolean)
        ' saveFlag is the only way out of the loop other than a Throw. enterCount starts at 1 so
        ' the first prompt is numbered 1.
        Dim saveFlag As Boolean = False
        Dim enterCount As Long = 1
        Dim myErrDescription As String
        ' Each pass either saves and leaves, rethrows, or, with the flag set, blocks on a prompt
        ' and then tries Save again.
        Do While True
            Try
                xlsWorkBook.Save()
                saveFlag = True
            Catch myERR As Exception
                myErrDescription = myERR.Message
                If fennoNortimeOutFlag Then     '檢測測驗時間有無結束
                    ' showDialogFlag returns True without any prompt when the error message
                    ' carries the checked HRESULT text. The loop then ends as though the save had
                    ' worked, and no exception reaches the caller. Otherwise it blocks on the
                    ' prompt and returns False, so the next pass retries.
                    saveFlag = showDialogFlag(enterCount, myErrDescription)
                    ' enterCount numbers the prompt title and caps the retries.
                    enterCount = enterCount + 1
                    ' The saveFlag test means a True from showDialogFlag still ends the loop
                    ' normally even when the count limit is reached.
                    If enterCount >= 10 And saveFlag = False Then
                        Throw
                    End If
                Else
                    ' Without the flag, the first failure goes straight to the caller with no
                    ' prompt and no retry.
                    Throw
                End If
            Finally
            End Try
            If saveFlag = True Then
                Exit Do
            End If

        Loop
    End Sub

    ''' <summary>
    ''' Tests for a substring by length. Replace removes every copy of the HRESULT text, so the two
    ''' lengths differ only when it occurs in myErrMsg. The match is case-sensitive.
    ''' </summary>
    Private Function showDialogFlag(ByVal enterCount As Integer, ByVal myErrMsg As String) As Boolean
        If Len(myErrMsg) <> Len(Replace(myErrMsg, "HRESULT: 0x80010108", "")) Then
            Return True
        End If
        ' The prompt is modal: ShowDialog blocks the Save loop until the user closes it. The raw
        ' error text is handed to the form through errMsg, and the instructions go to lbDialog.
        Dim frmMsg As New frmMsgDialog
        ' enterCount goes into the title; for example, the third prompt reads "Excel
        ' 作答時間超過(第3次提示)".
        frmMsg.Text = "Excel 作答時間超過(第" & enterCount & "次提示)"
        Dim myMsg As String = "請您先關閉作答Excel的對話視窗"
        myMsg &= vbCrLf & "再關閉本提示視窗, 才能評分"
        frmMsg.errMsg = myErrMsg
        frmMsg.lbDialog.Text = myMsg
        frmMsg.ShowDialog()
        frmMsg = Nothing
        ' False tells Save that the workbook is still unsaved, so Save tries again.
        Return False
    End Function
    ''' <summary>
    ''' Builds the same kind of modal prompt with Word in its title and text. Unlike showDialogFlag,
    ''' it sets no errMsg and returns no result.
    ''' </summary>
    Private Sub zz_showDialog(ByVal enterCount As Integer)
        Dim frmMsg As New frmMsgDialog
        frmMsg.Text = "Word 作答時間超過(第" & enterCount & "次提示)"
        Dim myMsg As String = "請您先關閉作答Word的對話視窗"
        myMsg &= vbCrLf & "再關閉本提示視窗, 才能評分"
        frmMsg.lbDialog.Text = myMsg
        frmMsg.ShowDialog()
        frmMsg = Nothing
    End Sub
    ''' <summary>
    ''' Sets Excel's background error checking for the whole instance. Any failure is swallowed, so
    ''' the caller gets no sign when the option was not set.
    ''' </summary>
    Sub setErrorCheckingOptionsBackgroundChecking(ByVal Checking As Boolean)
        Try
            xlsApp.ErrorCheckingOptions.BackgroundChecking = Checking
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Switches the xlsWorkSheet field to sheetName in the open workbook. The getters take a sheet
    ''' index instead and do not use this selection. An unknown name raises to the caller.
    ''' </summary>
    Sub OpenSheets(ByVal sheetName As String)
        Dim sheetIndex As Integer = 1
        Dim rc As Integer = 1
        xlsWorkSheet = xlsWorkBook.Worksheets(sheetName)
    End Sub


    ''' <summary>
    ''' Resume Next lets each later step run even when an earlier one fails. For example, Close
    ''' failing because no workbook was ever opened still lets Quit and the three releases run.
    ''' </summary>
    Sub Quit()
        '退出
        On Error Resume Next
        ' Close gets no SaveChanges argument, so unsaved changes are handled by Excel's own rules
        ' rather than saved here. Call Save or SaveAs first to keep them.
        xlsWorkBook.Close()
        xlsApp.Quit()
        ' The COM references are released only after Quit has been sent. An exception from
        ' releasing a field that is Nothing is swallowed inside releaseObject.
        releaseObject(xlsApp)
        releaseObject(xlsWorkBook)
        releaseObject(xlsWorkSheet)

    End Sub
    ''' <summary>
    ''' Deletes FileName from disk only when it exists. A file still open in Excel or otherwise
    ''' locked makes Kill raise to the caller.
    ''' </summary>
    Sub KillExcel(ByVal FileName As String)
        If System.IO.File.Exists(FileName) Then
            Kill(FileName)
        End If
    End Sub

    Sub zz_ExcelHeight()
    End Sub
    ''' <summary>
    ''' Decrements the runtime callable wrapper's count through Marshal.ReleaseComObject. The
    ''' Finally block forces a garbage collection on every call, even when the release throws, and
    ''' that exception is swallowed.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    Function GetPageSetupPaperSize(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        ' Sheets.Item counts every sheet, chart sheets included, from 1. An index past the end, or
        ' a chart sheet assigned to the Worksheet local, raises, and the handler returns "". Every
        ' page-setup getter below reads its sheet the same way.
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' PaperSize is a numeric code, and namePaperSize turns it into a name; for example, 9
        ' gives "A4".
        GetPageSetupPaperSize = namePaperSize(xlsWorkSheet.PageSetup.PaperSize)
        Exit Function
L0:
        ' As in each getter with this handler, "" stands for any failure, from no open workbook to
        ' a bad index.
        GetPageSetupPaperSize = ""
    End Function
    Function GetPageSetupOrientation(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Only code 1 gives "直向"; every other value gives "橫向".
        GetPageSetupOrientation = IIf(xlsWorkSheet.PageSetup.Orientation = 1, "直向", "橫向")
        Exit Function
L0:
        GetPageSetupOrientation = ""
    End Function

    Function GetPageSetupLeftMargin(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Margins come from Excel in points. Dividing by 28.35 gives centimetres, formatted to two
        ' decimals: 50.4 points gives "1.78cm" and 0 gives "0.00cm". The right, top and bottom
        ' getters use the same conversion.
        GetPageSetupLeftMargin = Format(xlsWorkSheet.PageSetup.LeftMargin / 28.35, "#0.00").ToString & "cm"
        Exit Function
L0:
        GetPageSetupLeftMargin = ""
    End Function
    Function GetPageSetupRightMargin(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupRightMargin = Format(xlsWorkSheet.PageSetup.RightMargin / 28.35, "#0.00").ToString & "cm"
        Exit Function
L0:
        GetPageSetupRightMargin = ""
    End Function
    Function GetPageSetupTopMargin(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupTopMargin = Format(xlsWorkSheet.PageSetup.TopMargin / 28.35, "#0.00").ToString & "cm"
        Exit Function
L0:
        GetPageSetupTopMargin = ""
    End Function
    Function GetPageSetupBottomMargin(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupBottomMargin = Format(xlsWorkSheet.PageSetup.BottomMargin / 28.35, "#0.00").ToString & "cm"
        Exit Function
L0:
        GetPageSetupBottomMargin = ""
    End Function
    Function GetPageSetupCenterHorizontally(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' CenterHorizontally is Boolean, so the result is "是" or "否" whenever the sheet lookup
        ' succeeds. The vertical getter below works the same way.
        GetPageSetupCenterHorizontally = IIf(xlsWorkSheet.PageSetup.CenterHorizontally, "是", "否")
        Exit Function
L0:
        GetPageSetupCenterHorizontally = ""
    End Function
    Function GetPageSetupCenterVertically(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupCenterVertically = IIf(xlsWorkSheet.PageSetup.CenterVertically, "是", "否")
        Exit Function
L0:
        GetPageSetupCenterVertically = ""
    End Function

    Function GetPageSetupCenterHeader(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' The header text is returned exactly as Excel stores it, so any formatting codes in it
        ' come back with the text.
        GetPageSetupCenterHeader = xlsWorkSheet.PageSetup.CenterHeader.ToString
        Exit Function
L0:
        GetPageSetupCenterHeader = ""
    End Function
    Function GetPageSetupCenterFooter(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupCenterFooter = xlsWorkSheet.PageSetup.CenterFooter.ToString
        Exit Function
L0:
        GetPageSetupCenterFooter = ""
    End Function
    Function GetPageSetupFitToPagesWide(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupFitToPagesWide = xlsWorkSheet.PageSetup.FitToPagesWide.ToString
        Exit Function
L0:
        GetPageSetupFitToPagesWide = ""
    End Function
    Function GetPageSetupFitToPagesTall(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetPageSetupFitToPagesTall = xlsWorkSheet.PageSetup.FitToPagesTall.ToString
        Exit Function
L0:
        GetPageSetupFitToPagesTall = ""
    End Function

    Function GetPageSetupTitleColumnsTitleRows(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Column and row titles are joined with no separator; for example, "$A:$A" and "$1:$2"
        ' give "$A:$A$1:$2". When only one of them is set, the result is just that one.
        GetPageSetupTitleColumnsTitleRows = xlsWorkSheet.PageSetup.PrintTitleColumns.ToString & _
                                            xlsWorkSheet.PageSetup.PrintTitleRows.ToString
        Exit Function
L0:
        GetPageSetupTitleColumnsTitleRows = ""
    End Function

    Function GetSheetsName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        ' Guards only the upper bound. An index above Count returns "" directly, while 0 or a
        ' negative index fails inside Item and reaches the same "" through L0.
        If xlsWorkBook.Sheets.Count >= sheetIndex Then
            xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
            GetSheetsName = xlsWorkSheet.Name
        Else
            GetSheetsName = ""
        End If
        Exit Function
L0:
        GetSheetsName = ""
    End Function

    Function zzz_GetSheetsNamesName(ByVal sheetIndex As Integer, ByVal myName As String) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        If xlsWorkBook.Sheets.Count >= sheetIndex Then
            xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
            ' Shows the RefersToLocal of the sheet's second name in a blocking message box before
            ' the lookup. A sheet with fewer than two names raises here and returns "" without
            ' ever looking up myName.
            MsgBox((xlsWorkSheet.Names.Item(2).RefersToLocal).ToString)
            ' Looks up myName among the sheet's own names, not the workbook's, and returns what it
            ' refers to in the local formula language.
            zzz_GetSheetsNamesName = xlsWorkSheet.Names.Item(myName).RefersToLocal.ToString
        Else
            zzz_GetSheetsNamesName = ""
        End If
        Exit Function
L0:
        zzz_GetSheetsNamesName = ""
    End Function

    Function GetSheetsCount() As Long
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        ' Sheets.Count includes chart sheets. The handler's 0 means the call failed, for example
        ' because no workbook is open.
        GetSheetsCount = xlsWorkBook.Sheets.Count
        Exit Function
L0:
        GetSheetsCount = 0

    End Function


    Function GetSheetsColumnWidth(ByVal sheetIndex As Integer, ByVal c1 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        If xlsWorkBook.Sheets.Count >= sheetIndex Then
            xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
            ' Builds a whole-column address from the two numbers; for example, c1=3 and c2=5 give
            ' "C:E", and c1 = c2 reads a single column.
            xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & ":" & Alphabet_NumeralConvert(c2)))
            GetSheetsColumnWidth = xlsCell.ColumnWidth.ToString
        Else
            GetSheetsColumnWidth = ""
        End If
        Exit Function
L0:
        GetSheetsColumnWidth = ""
    End Function

    Function GetSheetsRowHeight(ByVal sheetIndex As Integer, ByVal R1 As Integer, ByVal R2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        If xlsWorkBook.Sheets.Count >= sheetIndex Then
            xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
            ' Row addresses need no conversion: R1=2 and R2=4 give "2:4". When the rows differ in
            ' height, the value Excel returns decides the text.
            xlsCell = xlsWorkSheet.Range(R1.ToString & ":" & R2.ToString)
            GetSheetsRowHeight = xlsCell.RowHeight.ToString
        Else
            GetSheetsRowHeight = ""
        End If
        Exit Function
L0:
        GetSheetsRowHeight = ""
    End Function

    Function GetSheetsRowsPageBreak(ByVal sheetIndex As Integer, ByVal R1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        If xlsWorkBook.Sheets.Count >= sheetIndex Then
            xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
            ' Rows(R1) is the whole sheet row. Its PageBreak code is returned as digits, with no
            ' naming step.
            GetSheetsRowsPageBreak = xlsWorkSheet.Rows(R1).PageBreak.ToString
        Else
            GetSheetsRowsPageBreak = ""
        End If
        Exit Function
L0:
        GetSheetsRowsPageBreak = ""
    End Function

    Function GetCellText(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Column number first, then row: r1=4 and c1=28 give "AB4". An empty cell has no Value, so
        ' ToString fails and the handler returns ""; "" therefore also stands for an empty cell.
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString)
        GetCellText = xlsCell.Value.ToString
        Exit Function
L0:
        GetCellText = ""
    End Function
    Function getCellFormula(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString)
        ' Formula gives the entered text for constants and the formula string for computed cells,
        ' so both kinds can be compared as plain text.
        getCellFormula = xlsCell.Formula
        Exit Function
L0:
        getCellFormula = ""
    End Function

    Function zzz_getCellsFontName(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Two-corner Range form: r1=2, c1=1, r2=5, c2=3 give Range("A2", "C5"), the rectangle
        ' between those cells. Every range getter below addresses its cells the same way.
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim pageBreak As Integer
        ' Reads the range's PageBreak, not a font property, and returns its number as text.
        pageBreak = xlsCell.PageBreak
        zzz_getCellsFontName = pageBreak.ToString()
        Exit Function
L0:
        zzz_getCellsFontName = ""
    End Function

    Function getCellsFontName(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        getCellsFontName = xlsCell.Font.Name
        Exit Function
L0:
        getCellsFontName = ""
    End Function

    Function getCellsFontSize(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' The size is suffixed with "pt"; for example, 12 gives "12pt" and 10.5 gives "10.5pt".
        getCellsFontSize = xlsCell.Font.Size.ToString & "pt"
        Exit Function
L0:
        getCellsFontSize = ""
    End Function

    Function getCellsFontItalic(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Only a value equal to True or False gets a label. Anything else skips both branches and
        ' falls through into L0, giving the same "" as an error.
        If xlsCell.Font.Italic = True Then
            getCellsFontItalic = "斜體"
            Exit Function
        ElseIf xlsCell.Font.Italic = False Then
            getCellsFontItalic = "正常"
            Exit Function
        End If
L0:
        getCellsFontItalic = ""
    End Function

    Function getCellsFontColor(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim myLong As Long
        ' The colour is read into a Long and matched exactly by NameColor; a value not in its
        ' table comes back as its digits.
        myLong = xlsCell.Font.Color
        getCellsFontColor = NameColor(myLong)
        Exit Function
L0:
        getCellsFontColor = ""
    End Function

    Function getCellsFontUnderline(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim myLong As Long
        ' The underline code is named by NameUnderLine; an unlisted code gives the number followed
        ' by "線".
        myLong = xlsCell.Font.Underline
        getCellsFontUnderline = NameUnderLine(myLong)
        Exit Function
L0:
        getCellsFontUnderline = ""
    End Function
    Function getCellsFontBold(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                              ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        ' Preset to "" so that a Bold value whose text is neither TRUE nor FALSE leaves the result
        ' empty.
        getCellsFontBold = ""
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Compares the upper-cased text form rather than the Boolean, so a non-Boolean value goes
        ' through the Select without raising.
        Select Case UCase(xlsCell.Font.Bold.ToString)
            Case "TRUE"
                getCellsFontBold = "粗體"
            Case "FALSE"
                getCellsFontBold = "正常"
        End Select
        Exit Function
L0:
        getCellsFontBold = ""
    End Function

    Function getCellsInteriorPatternColor(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim myLong As Long
        ' PatternColor and, below, Interior.Color both go through NameColor, so their names and
        ' fallbacks match the font colour's.
        myLong = xlsCell.Interior.PatternColor
        getCellsInteriorPatternColor = NameColor(myLong)
        Exit Function
L0:
        getCellsInteriorPatternColor = ""
    End Function

    Function getCellsInteriorColor(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim myLong As Long
        myLong = xlsCell.Interior.Color
        getCellsInteriorColor = NameColor(myLong)
        Exit Function
L0:
        getCellsInteriorColor = ""
    End Function

    Function getCellsNumberFormatLocal(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' NumberFormatLocal is the format code in the user's locale language, so the same cell can
        ' give different text under different regional settings.
        getCellsNumberFormatLocal = xlsCell.NumberFormatLocal.ToString
        Exit Function
L0:
        getCellsNumberFormatLocal = ""
    End Function
    Function getCellsNumberFormatLocalNotMinus(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        Dim tmpVals() As String
        ' Keeps only the text before the first underscore; for example, "0.00_ " gives "0.00". A
        ' code with no underscore comes back whole, and an empty code gives "".
        tmpVals = xlsCell.NumberFormatLocal.ToString.Split("_")
        getCellsNumberFormatLocalNotMinus = tmpVals(0)
        Exit Function
L0:
        getCellsNumberFormatLocalNotMinus = ""
    End Function

    Function getCellsHorizontalAlignment(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' NameAlignment maps the numeric constant for either direction, so the vertical getter
        ' below shares it.
        getCellsHorizontalAlignment = NameAlignment(xlsCell.HorizontalAlignment)
        Exit Function
L0:
        getCellsHorizontalAlignment = ""
    End Function

    Function getCellsVerticalAlignment(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String

        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        ' Preset to "" before any COM call, as in the Bold getter.
        getCellsVerticalAlignment = ""
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        getCellsVerticalAlignment = NameAlignment(xlsCell.VerticalAlignment)
        Exit Function
L0:
        getCellsVerticalAlignment = ""
    End Function

    Function getCellsBorderLineStyleEdge(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim lstyle1, lstyle2 As Integer
        Dim i As Integer = 2
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Borders item 7 is the reference. The loop compares it with items 9, 8 and 10, in that
        ' order, and leaves at the first one that differs.
        lstyle1 = xlsCell.Borders(7).LineStyle
        Do While i <= 4
            Select Case i
                Case 2
                    lstyle2 = xlsCell.Borders(9).LineStyle
                Case 3
                    lstyle2 = xlsCell.Borders(8).LineStyle
                Case 4
                    lstyle2 = xlsCell.Borders(10).LineStyle
            End Select
            If lstyle1 <> lstyle2 Then
                Exit Do
            End If
            i = i + 1
        Loop
        ' If all four are equal, the result is "樣式" plus the style name, so all 1 gives "樣式實線". If
        ' item 8 differs, the loop stops at i=3 with unequal values and the result is "". IIf
        ' calls NameLineStyle in either case.
        Return IIf(lstyle1 = lstyle2, "樣式" & NameLineStyle(lstyle1), "")
        Exit Function
L0:
        getCellsBorderLineStyleEdge = ""

    End Function

    Function getCellsBorderWeightEdge(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim wt1, wt2 As Single
        Dim i As Integer = 2
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Here item 8 is the reference, compared with items 9, 7 and 10. A mismatch sets wt1 to 0,
        ' so the final test yields "".
        wt1 = xlsCell.Borders(8).Weight
        Do While i <= 4
            Select Case i
                Case 2
                    wt2 = xlsCell.Borders(9).Weight
                Case 3
                    wt2 = xlsCell.Borders(7).Weight
                Case 4
                    wt2 = xlsCell.Borders(10).Weight
            End Select
            If wt1 <> wt2 Then
                wt1 = 0
                Exit Do
            End If
            i = i + 1
        Loop
        ' Equal weights of 2 give "寬度2pt". A shared weight of 0 or less also gives "", because
        ' only the sign is tested.
        Return IIf(wt1 > 0, "寬度" & wt1.ToString & "pt", "")
        Exit Function
L0:
        getCellsBorderWeightEdge = ""

    End Function

    Function getCellsBorderColorEdge(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim cr1, cr2 As Single
        Dim i As Integer = 2
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Uses the same reference and order as the weight check, but holds colours as Single and
        ' tests equality after the loop. When all four match, the result is "顏色" plus NameColor of
        ' the shared value.
        cr1 = xlsCell.Borders(8).Color
        Do While i <= 4
            Select Case i
                Case 2
                    cr2 = xlsCell.Borders(9).Color
                Case 3
                    cr2 = xlsCell.Borders(7).Color
                Case 4
                    cr2 = xlsCell.Borders(10).Color
            End Select
            If cr1 <> cr2 Then
                Exit Do
            End If
            i = i + 1
        Loop
        Return IIf(cr1 = cr2, "顏色" & NameColor(cr1), "")
        Exit Function
L0:
        getCellsBorderColorEdge = ""

    End Function

    Function getCellsBorderLineStyleEdgeBottom(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        'Edge
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim style, thickness, color As String
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Reads the style, weight and colour of Borders item 9 alone and joins them with no
        ' separator; style 1, weight 2 and colour 0 give "實線2pt自動".
        style = NameLineStyle(xlsCell.Borders(9).LineStyle)
        thickness = xlsCell.Borders(9).Weight.ToString & "pt"
        color = NameColor(xlsCell.Borders(9).Color)
        Return style & thickness & color
        Exit Function
L0:
        getCellsBorderLineStyleEdgeBottom = ""
    End Function

    Function getCellsBorderLineStyleEdgeRight(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        'Edge
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim style, thickness, color As String

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Same as the bottom getter, but for Borders item 10.
        style = NameLineStyle(xlsCell.Borders(10).LineStyle)
        thickness = xlsCell.Borders(10).Weight.ToString & "pt"
        color = NameColor(xlsCell.Borders(10).Color)
        Return style & thickness & color
        Exit Function
L0:
        getCellsBorderLineStyleEdgeRight = ""
    End Function
    Function getCellsBorderLineStyleInside(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String

        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim lstyle1, lstyle2 As Integer

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Compares Borders items 11 and 12. Equal styles give the bare style name, without the
        ' "樣式" prefix the edge check adds; unequal styles give "".
        lstyle1 = xlsCell.Borders(11).LineStyle
        lstyle2 = xlsCell.Borders(12).LineStyle
        Return IIf(lstyle1 = lstyle2, NameLineStyle(lstyle1), "")
        Exit Function
L0:
        getCellsBorderLineStyleInside = ""

    End Function
    Function getCellsBorderWeightInside(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String

        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim wt1, wt2 As Single

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        wt1 = xlsCell.Borders(11).Weight
        wt2 = xlsCell.Borders(12).Weight
        ' Equal weights give the number with "pt", so 2 gives "2pt". There is no "寬度" prefix and
        ' no sign test, unlike the edge version.
        Return IIf(wt1 = wt2, wt1.ToString & "pt", "")
        Exit Function
L0:
        getCellsBorderWeightInside = ""

    End Function

    Function getCellsBorderColorInside(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String

        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        Dim cr1, cr2 As Single

        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        cr1 = xlsCell.Borders(11).Color
        cr2 = xlsCell.Borders(12).Color
        ' Equal colours give NameColor of the value, with no "顏色" prefix; unequal colours give "".
        Return IIf(cr1 = cr2, NameColor(cr1), "")
        Exit Function
L0:
        getCellsBorderColorInside = ""

    End Function
    Function getCellsMergeCells(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                          ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        getCellsMergeCells = ""
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' The "" preset plus the upper-cased text test keep any value other than TRUE or FALSE at
        ' "".
        Select Case UCase(xlsCell.MergeCells.ToString)
            Case "TRUE"
                getCellsMergeCells = "存儲格合併"
            Case "FALSE"
                getCellsMergeCells = "存儲格未合併"
        End Select
        Exit Function
L0:
        getCellsMergeCells = ""
    End Function

    ''' <summary>
    ''' Takes two A1-style address strings directly, such as "B2" and "D9". With no error handler, a
    ''' bad address or sheet index raises to the caller instead of giving "".
    ''' </summary>
    Function getCellsAreaNumberFormatLocal(ByVal sheetIndex As Integer, ByVal r1 As String, ByVal r2 As String) As String

        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(r1, r2)
        getCellsAreaNumberFormatLocal = xlsCell.NumberFormatLocal.ToString


    End Function
    Function getCellAreaFormula(ByVal sheetIndex As Integer, ByVal r1 As String) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' r1 is passed to Range unchanged, so any single address string Excel accepts works here.
        xlsCell = xlsWorkSheet.Range(r1)
        getCellAreaFormula = xlsCell.Formula
        Exit Function
L0:
        getCellAreaFormula = ""
    End Function
    Function GetSheetChartName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        ' The sheet is assigned to an Excel.Chart local, so these chart getters work only on chart
        ' sheets. A worksheet index fails the conversion and returns "".
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartName = xlsWorkSheet.Name.ToString
        Exit Function
L0:
        GetSheetChartName = ""
    End Function

    Function GetSheetChartType(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' NameChartType names only two chart types; for every other type, the result keeps
        ' TypeIndex.ToString.
        GetSheetChartType = NameChartType(xlsWorkSheet.ChartType)
        Exit Function
L0:
        GetSheetChartType = ""
    End Function
    Function GetSheetChartTitleText(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Characters() with no arguments covers the whole title. A chart with no title raises at
        ' ChartTitle, which gives "".
        GetSheetChartTitleText = xlsWorkSheet.ChartTitle.Characters().Text.ToString
        Exit Function
L0:
        GetSheetChartTitleText = ""
    End Function

    Function GetSheetChartTitleFontName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleFontName = xlsWorkSheet.ChartTitle.Characters().Font.Name
        Exit Function
L0:
        GetSheetChartTitleFontName = ""
    End Function

    Function GetSheetChartTitleFontSize(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleFontSize = xlsWorkSheet.ChartTitle.Characters().Font.Size.ToString & "pt"
        Exit Function
L0:
        GetSheetChartTitleFontSize = ""
    End Function

    Function GetSheetChartFillType(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Joins the fill type's text with "顯示" when Visible converts to -1, and with nothing
        ' otherwise.
        GetSheetChartFillType = xlsWorkSheet.ChartArea.Fill.Type.ToString + IIf(CInt(xlsWorkSheet.ChartArea.Fill.Visible) = -1, "顯示", "")
        Exit Function
L0:
        GetSheetChartFillType = ""
    End Function

    Function GetSheetChartTitleFontUnderline(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleFontUnderline = NameUnderLine(xlsWorkSheet.ChartTitle.Characters().Font.Underline)
        Exit Function
L0:
        GetSheetChartTitleFontUnderline = ""
    End Function
    Function GetSheetChartTitleFontColor(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleFontColor = NameColor(xlsWorkSheet.ChartTitle.Characters().Font.Color)
        Exit Function
L0:
        GetSheetChartTitleFontColor = ""
    End Function

    Function GetSheetChartTitleFontBold(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Any Bold value that does not compare equal to True gives "正常". The cell getter, by
        ' contrast, gives "" for unlisted values. The italic getter below follows the same rule.
        GetSheetChartTitleFontBold = IIf(xlsWorkSheet.ChartTitle.Characters().Font.Bold = True, "粗體", "正常")
        Exit Function
L0:
        GetSheetChartTitleFontBold = ""
    End Function

    Function GetSheetChartTitleFontItalic(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleFontItalic = IIf(xlsWorkSheet.ChartTitle.Characters().Font.Italic = True, "斜體", "正常")
        Exit Function
L0:
        GetSheetChartTitleFontItalic = ""
    End Function

    Function GetSheetChartTitleBorderLineStyle(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleBorderLineStyle = NameLineStyle(xlsWorkSheet.ChartTitle.Border.LineStyle)
        Exit Function
L0:
        GetSheetChartTitleBorderLineStyle = ""
    End Function

    Function GetSheetChartTitleBorderColor(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleBorderColor = NameColor(xlsWorkSheet.ChartTitle.Border.Color)
        Exit Function
L0:
        GetSheetChartTitleBorderColor = ""
    End Function
    Function GetSheetChartTitleBorderWeight(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Weight is joined to "pt" by string concatenation, so 2 gives "2pt".
        GetSheetChartTitleBorderWeight = xlsWorkSheet.ChartTitle.Border.Weight & "pt"
        Exit Function
L0:
        GetSheetChartTitleBorderWeight = ""
    End Function

    Function GetSheetChartTitleShadow(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Shadow True gives "陰影". False gives "", the same text as a failed lookup.
        GetSheetChartTitleShadow = IIf(xlsWorkSheet.ChartTitle.Shadow, "陰影", "")
        Exit Function
L0:
        GetSheetChartTitleShadow = ""
    End Function
    Function GetSheetChartTitleHorizontalAlignment(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleHorizontalAlignment = NameAlignment(xlsWorkSheet.ChartTitle.HorizontalAlignment)
        Exit Function
L0:
        GetSheetChartTitleHorizontalAlignment = ""
    End Function
    Function GetSheetChartTitleVerticaAlignment(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        GetSheetChartTitleVerticaAlignment = NameAlignment(xlsWorkSheet.ChartTitle.VerticalAlignment)
        Exit Function
L0:
        GetSheetChartTitleVerticaAlignment = ""
    End Function
    Function GetSheetChartHasLegend(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Chart
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' HasLegend yields "顯示圖例" or "不顯示圖例" whenever the chart sheet is found.
        GetSheetChartHasLegend = IIf(xlsWorkSheet.HasLegend = True, "顯示圖例", "不顯示圖例")
        Exit Function
L0:
        GetSheetChartHasLegend = ""
    End Function
    Function GetSheetChartXaxisText(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Axes(, xlPrimary) fetches the primary axis group, and Item then picks the category axis
        ' from it. Every category-axis getter below repeats these two steps.
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' AxisTitle raises when the axis has no title, which lands on L0 and gives "".
        GetSheetChartXaxisText = xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.Characters.Text.ToString
        Exit Function
L0:
        GetSheetChartXaxisText = ""
    End Function

    Function GetSheetChartXaxisFontName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartXaxisFontName = xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.Characters.Font.Name
        Exit Function
L0:
        GetSheetChartXaxisFontName = ""
    End Function

    Function GetSheetChartXaxisFontSize(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartXaxisFontSize = xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.Characters.Font.Size.ToString & "pt"
        Exit Function
L0:
        GetSheetChartXaxisFontSize = ""
    End Function
    Function GetSheetChartXaxisTitleVerticalAlignment(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartXaxisTitleVerticalAlignment = NameAlignment(xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.VerticalAlignment)
        Exit Function
L0:
        GetSheetChartXaxisTitleVerticalAlignment = ""
    End Function
    Function GetSheetChartXaxisTitleHorizontalAlignment(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartXaxisTitleHorizontalAlignment = NameAlignment(xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.HorizontalAlignment)
        Exit Function
L0:
        GetSheetChartXaxisTitleHorizontalAlignment = ""
    End Function
    Function GetSheetChartXaxisTitleOrientation(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' Orientation xlHorizontal gives "橫式" and any other value gives "直式". The value axis uses
        ' NameChartOrientation instead.
        GetSheetChartXaxisTitleOrientation = IIf(xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.Orientation = XlOrientation.xlHorizontal, "橫式", "直式")
        Exit Function
L0:
        GetSheetChartXaxisTitleOrientation = ""
    End Function
    Function GetSheetChartZAxisTitleText(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' AxisPrimaryFlag chooses the group passed to Item, so False asks for the secondary value
        ' axis. A chart without one raises, which gives "".
        GetSheetChartZAxisTitleText = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.Characters.Text
        Exit Function
L0:
        GetSheetChartZAxisTitleText = ""
    End Function

    Function GetSheetChartZAxisFontName(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZAxisFontName = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.Characters.Font.Name
        Exit Function
L0:
        GetSheetChartZAxisFontName = ""
    End Function
    Function GetSheetChartZAxisFontSize(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' Size is joined to "pt" by string concatenation, so 9 gives "9pt".
        GetSheetChartZAxisFontSize = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.Characters.Font.Size & "pt"
        Exit Function
L0:
        GetSheetChartZAxisFontSize = ""
    End Function

    Function GetSheetChartZAxisTitleOrientation(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' Unlike the category axis, the value-axis title orientation goes through
        ' NameChartOrientation, which gives angles in degrees; for example, 45 gives "45度".
        GetSheetChartZAxisTitleOrientation = NameChartOrientation(xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.Orientation)
        Exit Function
L0:
        GetSheetChartZAxisTitleOrientation = ""
    End Function

    Function GetSheetChartZAxisTitleHorizontalAlignment(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZAxisTitleHorizontalAlignment = NameAlignment(xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.HorizontalAlignment)
        Exit Function
L0:
        GetSheetChartZAxisTitleHorizontalAlignment = ""
    End Function
    Function GetSheetChartZAxisTitleVerticalAlignment(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZAxisTitleVerticalAlignment = NameAlignment(xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).AxisTitle.VerticalAlignment)
        Exit Function
L0:
        GetSheetChartZAxisTitleVerticalAlignment = ""
    End Function

    Function GetSheetChartZaxisMinimumScale(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' MinimumScale is returned as plain text with no unit. The maximum, major-unit and
        ' minor-unit getters below follow the same pattern.
        GetSheetChartZaxisMinimumScale = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).MinimumScale.ToString
        Exit Function
L0:
        GetSheetChartZaxisMinimumScale = ""
    End Function
    Function GetSheetChartZaxisMaximumScale(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZaxisMaximumScale = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).MaximumScale.ToString
        Exit Function
L0:
        GetSheetChartZaxisMaximumScale = ""

    End Function

    Function GetSheetChartZaxisMajorUnit(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZaxisMajorUnit = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).MajorUnit.ToString
        Exit Function
L0:
        GetSheetChartZaxisMajorUnit = ""
    End Function
    Function GetSheetChartZaxisMinorUnit(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartZaxisMinorUnit = xlsWorkSheetAxes.Item(XlAxisType.xlValue, IIf(AxisPrimaryFlag, XlAxisGroup.xlPrimary, XlAxisGroup.xlSecondary)).MinorUnit.ToString
        Exit Function
L0:
        GetSheetChartZaxisMinorUnit = ""
    End Function
    Function GetSheetChartZAxisHasMajorGridlines(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' Always reads the primary value axis. The result is "有" or "無" followed by "主軸水平格線".
        GetSheetChartZAxisHasMajorGridlines = IIf(xlsWorkSheetAxes.Item(XlAxisType.xlValue, XlAxisGroup.xlPrimary).HasMajorGridlines, "有", "無") & "主軸水平格線"
        Exit Function
L0:
        GetSheetChartZAxisHasMajorGridlines = ""
    End Function
    ''' <summary>
    ''' Each secondary-axis wrapper from here down ignores its own AxisPrimaryFlag and passes False,
    ''' so it always reads the secondary value axis through the matching primary getter.
    ''' </summary>
    Function GetSheetChartZAxisSecondTitleText(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisTitleText(sheetIndex, False)


    End Function
    Function GetSheetChartZAxisSecondFontName(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisFontName(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisSecondFontSize(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisFontSize(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisTitleSecondOrientation(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisTitleOrientation(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisTitleSecondHorizontalAlignment(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisTitleHorizontalAlignment(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisTitleSecondVerticalAlignment(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZAxisTitleVerticalAlignment(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisSecondMinimumScale(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZaxisMinimumScale(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisSecondMaximumScale(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZaxisMaximumScale(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisSecondMajorUnit(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 s
        Return GetSheetChartZaxisMajorUnit(sheetIndex, False)

    End Function
    Function GetSheetChartZAxisSecondMinorUnit(ByVal sheetIndex As Integer, Optional ByVal AxisPrimaryFlag As Boolean = True) As String
        '副軸 e
        Return GetSheetChartZaxisMinorUnit(sheetIndex, False)

    End Function
    Function GetSheetChartSeriesCollectionName(ByVal sheetIndex As Integer,
                                               ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()

        ' SeriesCollection is 1-based. An itemIndex of 0 or past the series count raises, which
        ' gives "".
        GetSheetChartSeriesCollectionName = xlsWorkSheetSeriesCollection.Item(itemIndex).Name
        Exit Function
L0:
        GetSheetChartSeriesCollectionName = ""
    End Function

    Function GetSheetChartAxisCategoryTickLabelFontSize(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartAxisCategoryTickLabelFontSize = xlsWorkSheetAxes _
                                                    .Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary) _
                                                    .TickLabels.Font.Size.ToString & "pt"
        Exit Function
L0:
        GetSheetChartAxisCategoryTickLabelFontSize = ""
    End Function
    Function GetSheetChartAxisCategoryTickLabelFontName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartAxisCategoryTickLabelFontName = xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).TickLabels.Font.Name.ToString
        Exit Function
L0:
        GetSheetChartAxisCategoryTickLabelFontName = ""
    End Function
    Function GetSheetChartAxisTypeTickLabelFontSize(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        ' xlSeriesAxis exists only on charts with a depth axis. On other charts Item raises and
        ' the result is "".
        GetSheetChartAxisTypeTickLabelFontSize = xlsWorkSheetAxes _
                                                    .Item(XlAxisType.xlSeriesAxis, XlAxisGroup.xlPrimary) _
                                                    .TickLabels.Font.Size.ToString & "pt"
        Exit Function
L0:
        GetSheetChartAxisTypeTickLabelFontSize = ""
    End Function

    Function GetSheetChartAxisTypeTickLabelFontName(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetAxes As Excel.Axes
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        GetSheetChartAxisTypeTickLabelFontName = xlsWorkSheetAxes.Item(XlAxisType.xlSeriesAxis, XlAxisGroup.xlPrimary).TickLabels.Font.Name.ToString
        Exit Function
L0:
        GetSheetChartAxisTypeTickLabelFontName = ""
    End Function
    Function z_GetSheetChartSeriesCollection(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)

        z_GetSheetChartSeriesCollection = xlsWorkSheetChart.PlotBy.ToString + _
                                            xlsWorkSheetChart.SeriesCollection()
        Exit Function
L0:
        z_GetSheetChartSeriesCollection = ""
    End Function

    Function GetSheetChartSeriesCollectionFormula(ByVal sheetIndex As Integer,
                                       ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        ' Formula is the SERIES formula text Excel keeps for the series, returned unchanged.
        GetSheetChartSeriesCollectionFormula = xlsWorkSheetSeriesCollection.Item(itemIndex).Formula
        Exit Function
L0:
        GetSheetChartSeriesCollectionFormula = ""
    End Function
    Function GetSheetChartSeriesCollectionDataLabelsShowPercentage(ByVal sheetIndex As Integer,
                                       ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        ' Reads the labels of the whole series through DataLabels(). True gives "顯示百分比" and
        ' anything else "隱藏百分比"; the value and category getters below use "數值" and "類別" the same
        ' way.
        GetSheetChartSeriesCollectionDataLabelsShowPercentage = IIf(xlsWorkSheetSeriesCollection _
                                                .Item(itemIndex).DataLabels().ShowPercentage = True, _
                                                "顯示", "隱藏") & "百分比"
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsShowPercentage = ""
    End Function
    Function GetSheetChartSeriesCollectionDataLabelsShowValue(ByVal sheetIndex As Integer,
                                       ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        GetSheetChartSeriesCollectionDataLabelsShowValue = IIf(xlsWorkSheetSeriesCollection _
                                                .Item(itemIndex).DataLabels().ShowValue = True, _
                                                "顯示", "隱藏") & "數值"
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsShowValue = ""
    End Function
    Function GetSheetChartSeriesCollectionDataLabelsShowCategoryName(ByVal sheetIndex As Integer,
                                       ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        GetSheetChartSeriesCollectionDataLabelsShowCategoryName = IIf(xlsWorkSheetSeriesCollection _
                                                .Item(itemIndex).DataLabels().ShowCategoryName = True, _
                                                "顯示", "隱藏") & "類別"
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsShowCategoryName = ""
    End Function

    Function GetSheetChartSeriesCollectionDataLabelsFontName(ByVal sheetIndex As Integer,
                                       ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        GetSheetChartSeriesCollectionDataLabelsFontName = xlsWorkSheetSeriesCollection _
                                   .Item(itemIndex).DataLabels().font.Name.ToString
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsFontName = ""
    End Function

    Function GetSheetChartSeriesCollectionDataLabelsFontSize(ByVal sheetIndex As Integer,
                                 ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        GetSheetChartSeriesCollectionDataLabelsFontSize = xlsWorkSheetSeriesCollection _
                                   .Item(itemIndex).DataLabels().font.size.ToString & "pt"
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsFontSize = ""
    End Function
    Function GetSheetChartSeriesCollectionDataLabelsNumberFormatLocal(ByVal sheetIndex As Integer,
                          ByVal itemIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection

        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        GetSheetChartSeriesCollectionDataLabelsNumberFormatLocal = xlsWorkSheetSeriesCollection _
                                   .Item(itemIndex).DataLabels().numberFormatLocal.ToString
        Exit Function
L0:
        GetSheetChartSeriesCollectionDataLabelsNumberFormatLocal = ""
    End Function
    Function GetSheetPivotFieldName(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString)
        ' Concatenates the orientation text, "是" and the field name; for example, a row field
        ' named Region gives "列的欄位項目是Region".
        GetSheetPivotFieldName = NamePivotFieldOrientation(xlsCell.PivotField.Orientation) + _
                                                    "是" + xlsCell.PivotField.Name.ToString
        Exit Function
L0:
        GetSheetPivotFieldName = ""
    End Function

    Function GetSheetPivotTableSourceData(ByVal sheetIndex As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        ' Always looks at A1 of the chosen sheet. When A1 is not inside a pivot table, PivotTable
        ' raises and the result is "".
        xlsCell = xlsWorkSheet.Range("A1")
        GetSheetPivotTableSourceData = xlsCell.PivotTable.SourceData.ToString
        Exit Function
L0:
        GetSheetPivotTableSourceData = ""
    End Function
    Function GetSheetPivotTallesOrientation(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & r1.ToString))
        GetSheetPivotTallesOrientation = NamePivotFieldOrientation(xlsCell.PivotField.Orientation)
        Exit Function
L0:
        GetSheetPivotTallesOrientation = ""
    End Function

    Function GetSheetPivotTallesNullString(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer,
                                           ByVal r2 As Integer, ByVal c2 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range(Alphabet_NumeralConvert(c1) & r1.ToString, Alphabet_NumeralConvert(c2) & r2.ToString)
        ' Any cell of the range that lies in the table selects that pivot table; its NullString is
        ' returned as stored.
        GetSheetPivotTallesNullString = xlsCell.PivotTable.NullString
        Exit Function
L0:
        GetSheetPivotTallesNullString = ""
    End Function
    Function GetSheetPivotFieldCurrentPage(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & r1.ToString))
        GetSheetPivotFieldCurrentPage = xlsCell.PivotField.CurrentPageName
        Exit Function
L0:
        GetSheetPivotFieldCurrentPage = ""
    End Function
    Function GetSheetPivotFieldCalculation(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & r1.ToString))
        GetSheetPivotFieldCalculation = xlsCell.PivotField.Calculation.ToString
        Exit Function
L0:
        GetSheetPivotFieldCalculation = ""
    End Function
    Function GetSheetPivotFieldFunction(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        On Error GoTo L0
        Dim xlsWorkSheet As Excel.Worksheet
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & r1.ToString))
        ' CR-LF pairs are removed from the function's text so that the result stays on one line.
        GetSheetPivotFieldFunction = Replace(xlsCell.PivotField.Function.ToString, vbCrLf, "")
        Exit Function
L0:
        GetSheetPivotFieldFunction = ""
    End Function
    Function tempPivotTallessA(ByVal sheetIndex As Integer, ByVal r1 As Integer, ByVal c1 As Integer) As String
        Dim tempSS As String
        Dim xlsWorkSheet As Excel.Worksheet

        ' Has no error handler, so a bad index or a cell outside a pivot table raises to the
        ' caller. CurrentPage is shown in a blocking message box, and "" is returned after it
        ' closes.
        xlsWorkSheet = xlsWorkBook.Sheets.Item(sheetIndex)
        xlsCell = xlsWorkSheet.Range((Alphabet_NumeralConvert(c1) & r1.ToString))
        tempSS = xlsCell.PivotField.CurrentPage


        MsgBox(tempSS)
        Return ""
    End Function

    ''' <summary>
    ''' An unlisted orientation keeps the empty prefix, so the result is just "欄位項目".
    ''' </summary>
    Private Function NamePivotFieldOrientation(ByVal FieldIndex As Integer) As String
        Dim prefix As String = ""
        Select Case FieldIndex
            Case XlPivotFieldOrientation.xlHidden
                prefix = "隱藏"
            Case XlPivotFieldOrientation.xlRowField
                prefix = "列的"
            Case XlPivotFieldOrientation.xlColumnField
                prefix = "欄的"
            Case XlPivotFieldOrientation.xlPageField
                prefix = "分頁的"
            Case XlPivotFieldOrientation.xlDataField
                prefix = "資料的"
        End Select
        Return prefix + "欄位項目"
    End Function

    ''' <summary>
    ''' Codes with no name here come back as the number itself; e.g. 42 gives "42".
    ''' </summary>
    Private Function namePaperSize(ByVal SizeIndex As Integer) As String
        ' Starts empty so the final length test can tell a listed code from an unlisted one.
        namePaperSize = ""
        Select Case SizeIndex
            Case 1
                namePaperSize = "Letter"
            Case 2
                namePaperSize = "LetterS"
            Case 3
                namePaperSize = "Tabloid"
            Case 4
                namePaperSize = "Ledger"
            Case 5
                namePaperSize = "Legal"
            Case 6
                namePaperSize = "Statement"
            Case 7
                namePaperSize = "Executive"
            Case 8
                namePaperSize = "A3"
            Case 9
                namePaperSize = "A4"
            Case 10
                namePaperSize = "A4s"
            Case 11
                namePaperSize = "A5"
            Case 12
                namePaperSize = "B4"
            Case 13
                namePaperSize = "B5"
            Case 14
                namePaperSize = "Folio"
            Case 15
                namePaperSize = "Quarto"
            Case 16
                namePaperSize = "10x14"
            Case 17
                namePaperSize = "11x17"
            Case 18
                namePaperSize = "Note"
            Case 19
                namePaperSize = "Envelope9"
            Case 20
                namePaperSize = "Envelope10"
            Case 21
                namePaperSize = "Envelope11"
            Case 22
                namePaperSize = "Envelope12"
            Case 23
                namePaperSize = "Envelope14"
            Case 24
                namePaperSize = "CSheet"
            Case 25
                namePaperSize = "DSheet"
            Case 26
                namePaperSize = "ESheet"
            Case 27
                namePaperSize = "EnvelopeDL"
            Case 28
                namePaperSize = "EnvelopeC5"
            Case 29
                namePaperSize = "EnvelopeC3"
            Case 30
                namePaperSize = "EnvelopeC4"
            Case 31
                namePaperSize = "EnvelopeC6"
            Case 32
                namePaperSize = "Envelopec65"
            Case 33
                namePaperSize = "EnvelopeB4"
            Case 34
                namePaperSize = "EnvelopeB5"
            Case 35
                namePaperSize = "EnvelopeB6"
            Case 36
                namePaperSize = "EnvelopeItaly"
            Case 37
                namePaperSize = "EnvelopeMonarch"
            Case 38
                namePaperSize = "EnvelopePersonal"
            Case 39
                namePaperSize = "FanfoldUS"
            Case 40
                namePaperSize = "FanfoldSG"
            Case 41
                namePaperSize = "FanfoldLG"
            Case 256
                namePaperSize = "PaperUser"
        End Select

        Return IIf(Len(namePaperSize) > 0, namePaperSize, SizeIndex.ToString)
    End Function
    Private Function NameLineStyle(ByVal styleIndex As Integer) As String
        '線條樣式
        Dim tempS As String = styleIndex.ToString & "線"
        ' Cases 4, 5 and 13 have no body, so they keep the default text, for example "4線", the
        ' same as any unlisted style.
        Select Case styleIndex
            Case 1
                tempS = "實線"
            Case -4115
                tempS = "破折線"
            Case 4 'xlDashDot
            Case 5 'xlDashDotDot
            Case -4118
                tempS = "點線"
            Case -4119
                tempS = "雙實線"
            Case -4142
                tempS = "無"
            Case 13 'xlSlantDashDot
        End Select
        Return tempS
    End Function

    Private Function NameColor(ByVal ColorLong As Long) As String
        ' The default is the number as text, so an unlisted colour such as 1234 gives "1234"; only
        ' exact matches get a name.
        Dim tempS As String = ColorLong.ToString
        Select Case ColorLong
            Case 0
                tempS = "自動"
            Case -16777216
                tempS = "黑色"
            Case 128
                tempS = "深紅色"
            Case 255
                tempS = "紅色"
            Case 16711935
                tempS = "粉紅色"
            Case 13408767
                tempS = "玫瑰紅"
            Case 13209
                tempS = "褐色"
            Case 26367
                tempS = "橙色"
            Case 39423
                tempS = "淺橙色"
            Case 52479
                tempS = "金色"
            Case 10079487
                tempS = "深黃褐"
            Case 13107
                tempS = "橄欖綠"
            Case 32896
                tempS = "深黃"
            Case 52377
                tempS = "亮綠色"
            Case 65535
                tempS = "黃色"
            Case 10092543
                tempS = "淺黃色"
            Case 13056
                tempS = "深綠"
            Case 32768
                tempS = "綠色"
            Case 6723891
                tempS = "海藻綠"
            Case 65280
                tempS = "亮綠色"
            Case 13434828
                tempS = "淺綠色"
            Case 6697728
                tempS = "深藍綠"
            Case 8421376
                tempS = "藍綠色"
            Case 13421619
                tempS = "青色"
            Case 16776960
                tempS = "藍色"
            Case 16777164
                tempS = "淺粉藍"
            Case 8388608
                tempS = "深藍"
            ' Two different values map to "藍色", and two others map to "亮綠色" above, so a returned
            ' name alone does not identify the value.
            Case 16711680
                tempS = "藍色"
            Case 16737843
                tempS = "淺藍色"
            Case 16763904
                tempS = "天藍"
            Case 16764057
                tempS = "淺藍"
            Case 10040115
                tempS = "靛藍色"
            Case 10053222
                tempS = "藍灰色"
            Case 8388736
                tempS = "紫蘿蘭"
            Case 6697881
                tempS = "梅紅色"
            Case 16751052
                tempS = "淡紫色"
            Case 3355443
                tempS = "灰-80%"
            Case 8421504
                tempS = "灰-50%"
            Case 10066329
                tempS = "灰-40%"
            Case 12632256
                tempS = "灰-25%"
            Case 16777215
                tempS = "白色"
        End Select

        Return tempS
    End Function

    Private Function NameChartOrientation(ByVal sheetIndex As Integer) As String
        '橫式, 直式, top_bottom 上至下, bottom_top 下至上
        Dim tempS As String = sheetIndex.ToString & "度"
        ' The default is the number followed by "度"; only the four named orientation constants
        ' replace it.
        Select Case sheetIndex
            Case XlOrientation.xlDownward
                tempS = "下起"
            Case XlOrientation.xlHorizontal
                tempS = "平行"
            Case XlOrientation.xlUpward
                tempS = "上起"
            Case XlOrientation.xlVertical
                tempS = "垂直"
        End Select
        Return tempS
    End Function
    Private Function NameAlignment(ByVal AlignIndex As Integer) As String
        Dim tempS As String = AlignIndex.ToString

        ' Where a vertical and a horizontal constant share a value, Select Case runs only the
        ' first matching branch. Each such pair here gives the same text, so the result does not
        ' depend on which branch is hit.
        Select Case AlignIndex
            Case XlVAlign.xlVAlignTop  'XlHAlign
                tempS = "向上"
            Case XlHAlign.xlHAlignRight
                tempS = "靠右"
            Case XlHAlign.xlHAlignLeft
                tempS = "靠左"
            Case XlVAlign.xlVAlignJustify
                tempS = "左右"
            Case XlHAlign.xlHAlignJustify
                tempS = "左右"
            Case XlVAlign.xlVAlignDistributed
                tempS = "分散"
            Case XlHAlign.xlHAlignDistributed
                tempS = "分散"
            Case XlHAlign.xlHAlignCenter
                tempS = "置中"
            Case XlVAlign.xlVAlignCenter
                tempS = "置中"
            Case XlVAlign.xlVAlignBottom
                tempS = "向下"
            Case XlHAlign.xlHAlignGeneral
                tempS = "一般"
            Case XlHAlign.xlHAlignFill
                tempS = "填滿"
            Case XlHAlign.xlHAlignCenterAcrossSelection
                tempS = "跨欄置中"
        End Select
        Return tempS
    End Function
    ''' <summary>
    ''' Public, unlike the other naming helpers. An unlisted style gives the number followed by "線";
    ''' for example, 7 gives "7線".
    ''' </summary>
    Function NameUnderLine(ByVal UnderLine As Integer) As String
        Dim tempS As String = UnderLine.ToString & "線"
        Select Case UnderLine
            Case XlUnderlineStyle.xlUnderlineStyleNone
                tempS = "無"
            Case XlUnderlineStyle.xlUnderlineStyleDouble
                tempS = "雙線"
            Case XlUnderlineStyle.xlUnderlineStyleSingle
                tempS = "單線"
            Case XlUnderlineStyle.xlUnderlineStyleSingleAccounting
                tempS = "會計用單線"
            Case XlUnderlineStyle.xlUnderlineStyleDoubleAccounting
                tempS = "會計用雙線"
        End Select
        Return tempS
    End Function

    Private Function NameChartType(ByVal TypeIndex) As String
        Dim tempS As Object = TypeIndex.ToString
        ' Select Case runs only the first matching branch. Because most branches are empty, only
        ' xlCombination and xl3DColumnClustered replace the default text.
        Select Case TypeIndex
            Case XlChartType.xlXYScatter 'XY散佈圖
            Case XlChartType.xlRadar
            Case XlChartType.xlDoughnut
            Case Excel.Constants.xlCombination
                tempS = "雙軸折線圖加直線圖"
            Case XlChartType.xl3DPie
            Case XlChartType.xl3DLine
            Case XlChartType.xl3DColumn
            Case XlChartType.xl3DArea
            Case XlChartType.xlArea
            Case XlChartType.xlLine
            Case XlChartType.xlPie
            Case XlChartType.xlBubble
            Case XlChartType.xlColumnClustered
            Case XlChartType.xlColumnStacked
            Case XlChartType.xlColumnStacked100
            Case XlChartType.xl3DColumnClustered
                tempS = "立體群組直條圖"
            Case XlChartType.xl3DColumnStacked
            Case XlChartType.xl3DColumnStacked100
            Case XlChartType.xlBarClustered
            Case XlChartType.xlBarStacked
            Case XlChartType.xlBarStacked100
            Case XlChartType.xl3DBarClustered
            Case XlChartType.xl3DBarStacked
            Case XlChartType.xl3DBarStacked100
            Case XlChartType.xlLineStacked
            Case XlChartType.xlLineStacked100
            Case XlChartType.xlLineMarkers
            Case XlChartType.xlLineMarkersStacked
            Case XlChartType.xlLineMarkersStacked100
            Case XlChartType.xlPieOfPie
            Case XlChartType.xlPieExploded
            Case XlChartType.xl3DPieExploded
            Case XlChartType.xlBarOfPie
            Case XlChartType.xlXYScatterSmooth
            Case XlChartType.xlXYScatterSmoothNoMarkers
            Case XlChartType.xlXYScatterLines
            Case XlChartType.xlXYScatterLinesNoMarkers
            Case XlChartType.xlAreaStacked
            Case XlChartType.xlAreaStacked100
            Case XlChartType.xl3DAreaStacked
            Case XlChartType.xl3DAreaStacked100
            Case XlChartType.xlDoughnutExploded
            Case XlChartType.xlRadarMarkers
            Case XlChartType.xlRadarFilled
            Case XlChartType.xlSurface
            Case XlChartType.xlSurfaceWireframe
            Case XlChartType.xlSurfaceTopView
            Case XlChartType.xlSurfaceTopViewWireframe
            Case XlChartType.xlBubble3DEffect
            Case XlChartType.xlStockHLC
            Case XlChartType.xlStockOHLC
            Case XlChartType.xlStockVHLC
            Case XlChartType.xlStockVOHLC
            Case XlChartType.xlCylinderColClustered
            Case XlChartType.xlCylinderColStacked
            Case XlChartType.xlCylinderColStacked100
            Case XlChartType.xlCylinderBarClustered
            Case XlChartType.xlCylinderBarStacked
            Case XlChartType.xlCylinderBarStacked100
            Case XlChartType.xlCylinderCol
            Case XlChartType.xlConeColClustered
            Case XlChartType.xlConeColStacked
            Case XlChartType.xlConeColStacked100
            Case XlChartType.xlConeBarClustered
            Case XlChartType.xlConeBarStacked
            Case XlChartType.xlConeBarStacked100
            Case XlChartType.xlConeCol
            Case XlChartType.xlPyramidColClustered
            Case XlChartType.xlPyramidColStacked
            Case XlChartType.xlPyramidColStacked100
            Case XlChartType.xlPyramidBarClustered
            Case XlChartType.xlPyramidBarStacked
            Case XlChartType.xlPyramidBarStacked100
            Case XlChartType.xlPyramidCol
        End Select

        Return (CStr(tempS))

    End Function
    ''' <summary>
    ''' Converts a 1-based column number into Excel column letters, building the letters from the
    ''' last one backwards.
    ''' </summary>
    Function Alphabet_NumeralConvert(ByVal NumerarlIndex As Integer) As String
        ' Dec Letters    Dec Letters    Dec Letters
        '          1 A              10 J              19 S
        '2 B              11 K              20 T
        '3 C              12 L              21 U
        '4 D              13 M              22 V
        '5 E              14 N              23 W
        '6 F              15 O              24 X
        '7 G              16 P              25 Y
        '8 H              17 Q              26 Z
        '9 I 

        Dim ss As String = ""
        Dim tmpVals As Integer = NumerarlIndex

        Do While NumerarlIndex > 0
            ' Takes the last letter from the remainder. A remainder of 0 stands for Z, since this
            ' numbering has no zero digit.
            tmpVals = NumerarlIndex Mod 26

            If tmpVals = 0 Then tmpVals = 26

            ' ChrW(n + 64) maps 1 to "A" and 26 to "Z", and the new letter is placed in front of
            ' those already built.
            ss = ChrW(tmpVals + 64) & ss

            ' After a Z, the quotient is reduced by one to give back the borrowed 26. For 52, the
            ' remainder 0 gives Z, then (52 \ 26) - 1 = 1 gives A, so the result is "AZ"; 28 gives
            ' B then A, so "AB". An index of 0 or less skips the loop and returns "".
            NumerarlIndex = CInt(IIf(tmpVals = 26, -1, 0) + NumerarlIndex \ 26)
        Loop

        Return ss
    End Function

    Function tempGetSheetsName() As String


        Dim xlsWorkSheet As Excel.Worksheet


        ' Always reads sheet 2 and shows its name in a blocking message box. With no handler, a
        ' one-sheet workbook raises to the caller; on success the result is "".
        xlsWorkSheet = xlsWorkBook.Sheets.Item(2)
        MsgBox(xlsWorkSheet.Name)

        Return ""

    End Function
    Sub test(ByVal strfile)
        ' Starts a second Excel instance for strfile, independent of xlsApp and xlsWorkBook. Only
        ' myExcel is passed to releaseObject afterwards.
        Dim myExcel As Excel.Application = New Excel.ApplicationClass
        Dim myWorkBook As Excel.Workbook = myExcel.Workbooks.Open(strfile)

        Dim myWorkSheet As Excel.Worksheet
        myWorkSheet = myWorkBook.Sheets.Item(1)
        myWorkSheet.Activate()
        ' Cells(1, 1) returns a Range, and Option Strict Off lets it convert to String through its
        ' default value.
        Dim cellValue As String = myWorkSheet.Cells(1, 1)
        MsgBox(cellValue)
        myWorkBook.Close()
        myExcel.Quit()
        releaseObject(myExcel)

    End Sub
    Function chartTest() As String
        Dim xlsWorkSheetChart As Excel.Chart
        Dim xlsWorkSheetSeriesCollection As Excel.SeriesCollection
        Dim xlsWorkSheetAxes As Excel.Axes
        Dim xlsWorkSheetAxes2 As Excel.Axes
        Dim myStr As String
        ' Expects sheet 1 to be a chart sheet with at least two series and titled category and
        ' value axes. With no handler, anything absent raises to the caller.
        xlsWorkSheetChart = xlsWorkBook.Sheets.Item(1)
        xlsWorkSheetSeriesCollection = xlsWorkSheetChart.SeriesCollection()
        xlsWorkSheetAxes = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        xlsWorkSheetAxes2 = xlsWorkSheetChart.Axes(, XlAxisGroup.xlPrimary)
        myStr = "Sheet Name: " & xlsWorkSheetChart.Name
        myStr &= vbCr & "ChartTitle: " & xlsWorkSheetChart.ChartTitle.Characters.Text
        myStr &= vbCr & "ChartTitle FontSize: " & xlsWorkSheetChart.ChartTitle.Characters.Font.Size.ToString
        myStr &= vbCr & "ChartType: " & xlsWorkSheetChart.ChartType.ToString
        myStr &= vbCr & "Series Name1: " & xlsWorkSheetSeriesCollection.Item(1).Name
        myStr &= vbCr & "Series Name2: " & xlsWorkSheetSeriesCollection.Item(2).Name
        myStr &= vbCr & "X_axis: " & xlsWorkSheetAxes.Item(XlAxisType.xlCategory, XlAxisGroup.xlPrimary).AxisTitle.Characters.Text
        myStr &= vbCr & "Y_axis 標題: " & xlsWorkSheetAxes2.Item(XlAxisType.xlValue, XlAxisGroup.xlPrimary).AxisTitle.Characters.Text
        myStr &= vbCr & "Y_axis　旋轉: " & xlsWorkSheetAxes2.Item(XlAxisType.xlValue, XlAxisGroup.xlPrimary).AxisTitle.Orientation.ToString
        myStr &= vbCr & "Y_axis　平行對齊: " & xlsWorkSheetAxes2.Item(XlAxisType.xlValue, XlAxisGroup.xlPrimary).AxisTitle.HorizontalAlignment.ToString
        myStr &= vbCr & "Y_axis　垂直對齊: " & xlsWorkSheetAxes2.Item(XlAxisType.xlValue, XlAxisGroup.xlPrimary).AxisTitle.VerticalAlignment.ToString

        myStr &= vbCr & "Series Formula 1: " & xlsWorkSheetSeriesCollection.Item(1).Formula
        myStr &= vbCr & "Series Formula 2: " & xlsWorkSheetSeriesCollection.Item(2).Formula

        ' ApplyDataLabels sets value labels on the series in the open workbook, so building this
        ' text also changes the chart.
        myStr &= vbCr & "Series ApplyDataLabels 1: " & xlsWorkSheetSeriesCollection.Item(1).ApplyDataLabels(XlDataLabelsType.xlDataLabelsShowValue).ToString
        myStr &= vbCr & "Series ApplyDataLabels 2: " & xlsWorkSheetSeriesCollection.Item(2).ApplyDataLabels(XlDataLabelsType.xlDataLabelsShowValue).ToString

        ' Lines are joined with vbCr alone, not vbCrLf, so the text displays as separate lines
        ' only where a bare CR breaks lines.
        Return myStr
    End Function

End Class
