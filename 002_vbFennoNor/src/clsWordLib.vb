' Drives one Word automation session through two fields: the Word application and its current
' document. A constructor starts Word, and OpenFile replaces the current document. After that, the
' page-setup, header/footer and selection getters read from it and report values as display
' strings or numbers, while save and SaveAs write it back. Page measures come from Word in points
' and are turned into centimetres by dividing by 28.35. The header/footer getters and the
' selection getters change the shared range, section and application selection as they run. Quit
' releases Word, so it must come last.
Imports System.Runtime.InteropServices

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

Imports Microsoft.VisualBasic.FileIO


Partial Public Class clsWordLib

    ''' <summary>
    ''' Every method goes through this instance. Quit releases it and sets it to Nothing, so any
    ''' later call fails and lands in that method's error trap, or throws where there is none.
    ''' </summary>
    Private oWordApplic As Word.Application
    ''' <summary>
    ''' The current document, which save, SaveAs, CloseCurrentDocument and the page getters all
    ''' read. The constructor gives it a fresh document until OpenFile replaces it.
    ''' </summary>
    Private oDocument As Word.Document
    ''' <summary>
    ''' The header/footer getters overwrite this on every call. After a call it holds whichever page
    ''' or header/footer range the last getter used.
    ''' </summary>
    Private oRange As Word.Range
    Private oSelection As Word.Selection
    ''' <summary>
    ''' Set by the header/footer getters to the first section of page 1; no other method reads it.
    ''' </summary>
    Private oSection As Word.Section

    ''' <summary>
    ''' Starts a visible Word and switches its measurement unit to centimetres. The getters below
    ''' still divide point values by 28.35 themselves.
    ''' </summary>
    Public Sub New()
        oWordApplic = New Word.Application
        oDocument = New Word.Document
        oWordApplic.Visible = True
        oWordApplic.Application.Options.MeasurementUnit = Word.WdMeasurementUnits.wdCentimeters

    End Sub

    ''' <summary>
    ''' Same as the default constructor, except the caller decides whether Word is shown.
    ''' </summary>
    Public Sub New(ByVal visibleFlag As Boolean)
        oWordApplic = New Word.Application
        oDocument = New Word.Document
        oWordApplic.Visible = visibleFlag
        oWordApplic.Application.Options.MeasurementUnit = Word.WdMeasurementUnits.wdCentimeters

    End Sub

    Public Sub OpenFile(ByVal FileName As String)
        ' Any failure jumps to the trap, which raises it to the caller.
        On Error GoTo errTrap
        Dim Ref As Object = System.Reflection.Missing.Value
        Dim myFileName As String = FileName
        Dim myReadOnly As Boolean = False
        Dim myVisible As Boolean = True
        ' Open takes positional arguments: the 1st is FileName, the 3rd ReadOnly and the 12th
        ' Visible. Missing.Value leaves every other option at Word's default.
        oDocument = oWordApplic.Documents.Open(myFileName, Ref, myReadOnly, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, myVisible, Ref, Ref, Ref, Ref)
        ' Activating the document makes it the one the application Selection acts on, which the
        ' selection getters and GetSelectionFindText depend on.
        oDocument.Activate()
        Exit Sub
errTrap:
        ' Err.GetException turns the captured error back into an exception, so the caller sees the
        ' original failure.
        Throw Err.GetException()

    End Sub

    ''' <summary>
    ''' Returns the number of Word tasks as text. On an error it jumps to the trap with the result
    ''' never assigned, so it returns Nothing.
    ''' </summary>
    Public Function WordUseControl() As String
        On Error GoTo errTrap
        Dim Taskcount As Integer
        Taskcount = oWordApplic.Tasks.Count
        WordUseControl = Taskcount.ToString
errTrap:

    End Function

    Public Sub OpenFile(ByVal FileName As String, ByVal isReadOnly As Boolean, ByVal isVisible As Boolean)
        On Error GoTo errTrap
        Dim Ref As Object = System.Reflection.Missing.Value
        Dim myFileName As String = FileName
        ' Works like the two-argument form, except the ReadOnly (3rd) and Visible (12th) positions
        ' take the caller's values.
        oDocument = oWordApplic.Documents.Open(myFileName, Ref, isReadOnly, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, isVisible, Ref, Ref, Ref, Ref)
        oDocument.Activate()
        Exit Sub
errTrap:
        Throw Err.GetException()
    End Sub


    ''' <summary>
    ''' The password goes in the 5th position, the document's open password. There is no error trap,
    ''' so a wrong password or a missing file throws straight to the caller.
    ''' </summary>
    Public Sub OpenFile(ByVal FileName As String, ByVal isReadOnly As Boolean, ByVal isVisible As Boolean, ByVal PassWord As String)

        Dim Ref As Object = System.Reflection.Missing.Value
        Dim myFileName As String = FileName
        ' The passed visibility is overwritten here, so the document always opens visible whatever
        ' the caller gives.
        isVisible = True
        oDocument = oWordApplic.Documents.Open(myFileName, Ref, isReadOnly, Ref, PassWord, Ref, Ref, Ref, Ref, Ref, Ref, isVisible, Ref, Ref, Ref, Ref)
        oDocument.Activate()

    End Sub

    ''' <summary>
    ''' Saves the current document in place. With the timeout flag on, each failure shows a numbered
    ''' prompt and then retries the save.
    ''' </summary>
    Public Sub save(ByVal fennoNortimeOutFlag As Boolean)
        Dim saveFlag As Boolean = False
        Dim flagStr As String = ""
        ' Counts prompts from 1, so the dialog captions read prompt 1 up to prompt 9.
        Dim hit As Long = 1
        Dim myErrMsg As String = ""
        ' The loop only ends once saveFlag is True. That happens when the save succeeds or when
        ' showDialogFlag reports the RPC failure. Any other failure is raised to the caller: at once
        ' when the timeout flag is off, after the ninth prompt when it is on.
        Do While saveFlag = False
            Try
                oDocument.Save()
                saveFlag = True
            Catch ex As Exception
                myErrMsg = ex.Message.ToString
                If fennoNortimeOutFlag = True Then
                    ' A True result here ends the loop even though the save did not succeed.
                    saveFlag = showDialogFlag(hit, myErrMsg)
                    hit = hit + 1
                    ' Trace: the ninth failed attempt shows prompt 9 and raises hit from 9 to 10,
                    ' so this throws. An RPC failure sets saveFlag to True and skips the throw
                    ' even on that attempt.
                    If hit >= 10 And saveFlag = False Then
                        ' A bare Throw rethrows the caught exception with its stack intact.
                        Throw
                    End If
                Else
                    ' Without the timeout flag, a failed save is raised to the caller.
                    Throw
                End If
            Finally

            End Try
        Loop
errTrap:

    End Sub

    ''' <summary>
    ''' Returns True at once for the RPC-failure message, telling save to give up. Otherwise it
    ''' shows a modal prompt and returns False, so save retries. The caption says the Word answering
    ''' time has been exceeded and gives the prompt number. The text asks the user to close Word's
    ''' own dialog first and then this prompt, so that grading can go on.
    ''' </summary>
    Private Function showDialogFlag(ByVal enterCount As Integer, ByVal myErrMsg As String) As Boolean
        ' HRESULT: 0x800706BA  ' RPC server Call Faile
        If Len(myErrMsg) <> Len(Replace(myErrMsg, "HRESULT: 0x800706BA", "")) Then
            Return True
        End If
        Dim frmMsgDialog As New frmMsgDialog()
        frmMsgDialog.Text = "Word 作答時間超過" & "(第" & enterCount & "次提示)"
        Dim showStr As String = "請您先關閉作答Word的對話視窗"
        showStr &= vbCrLf & "再關閉本提示視窗, 才能評分"
        frmMsgDialog.lbDialog.Text = showStr
        ' ShowDialog blocks until the user closes the form, so the next save attempt only runs
        ' after that.
        frmMsgDialog.ShowDialog()
        frmMsgDialog = Nothing

        Return False

    End Function

    Public Sub SaveAs(ByVal FileName As String)
        On Error GoTo errTrap
        Dim Ref As Object = System.Reflection.Missing.Value
        Dim myFileName As String = FileName
        ' Only FileName is given, so format and every other option stay at Word's defaults.
        oDocument.SaveAs(myFileName, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref)
        Exit Sub
errTrap:
        Throw Err.GetException()

    End Sub

    Public Sub SaveAs(ByVal FileName As String, ByVal wdpassword As String)
        On Error GoTo errTrap
        Dim Ref As Object = System.Reflection.Missing.Value
        Dim myFileName As String = FileName
        ' The 4th positional SaveAs argument is the password needed to open the saved file.
        oDocument.SaveAs(myFileName, Ref, Ref, wdpassword, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref, Ref)
        Exit Sub
errTrap:
        Throw Err.GetException()

    End Sub


    ''' <summary>
    ''' Closes the current document and swallows any error. The field still refers to the closed
    ''' document afterwards.
    ''' </summary>
    Public Sub CloseCurrentDocument()

        On Error GoTo errTrap
        oDocument.Close()

errTrap:

    End Sub

    ''' <summary>
    ''' Deletes the file only if it exists. Any failure, such as a file held open, is swallowed and
    ''' gives no sign to the caller.
    ''' </summary>
    Public Sub KillDoc(ByVal FileName As String)

        On Error GoTo errTrap
        If IO.File.Exists(FileName) Then Kill(FileName)

errTrap:

    End Sub

    ''' <summary>
    ''' Any error here, such as after Quit, is swallowed.
    ''' </summary>
    Public Sub WordVisible(ByVal visibleFlag As Boolean)
        On Error GoTo errTrap
        oWordApplic.Visible = visibleFlag

errTrap:

    End Sub

    ''' <summary>
    ''' Sets the title-bar caption of the Word window; errors are swallowed.
    ''' </summary>
    Public Sub WordCaption(ByVal myCaption As String)
        On Error GoTo errTrap
        oWordApplic.Caption = myCaption

errTrap:

    End Sub


    ''' <summary>
    ''' Places the Word window at the top-left corner, full screen width, with its height scaled
    ''' down. For example, a 1080-pixel-high screen gives 1080 / 1.38 ≈ 782.6.
    ''' </summary>
    Public Sub wordFullScreen()
        oWordApplic.Height = My.Computer.Screen.Bounds.Height / 1.38
        oWordApplic.Width = My.Computer.Screen.Bounds.Width
        oWordApplic.Top = 0
        oWordApplic.Left = 0
    End Sub

    ''' <summary>
    ''' Quits Word with default save behaviour and then releases the COM reference, so the Word
    ''' process can end.
    ''' </summary>
    Public Sub Quit()
        On Error GoTo errTrap
        Dim Ref As Object = System.Reflection.Missing.Value
        oWordApplic.Quit(Ref, Ref, Ref)
        Marshal.ReleaseComObject(oWordApplic)
        oWordApplic = Nothing
errTrap:

    End Sub


    ''' <summary>
    ''' Reads two built-in dialogs and shows message boxes. Because the code falls through into the
    ''' trap, it returns an empty string on every path.
    ''' </summary>
    Public Function GetWordDialogsGetType() As String
        On Error GoTo errTrap


        Dim myDialogs As Word.Dialog

        myDialogs = oWordApplic.Dialogs(Word.WdWordDialog.wdDialogFileSummaryInfo)
        Dim myStr As String = oWordApplic.Dialogs(Word.WdWordDialog.wdDialogToolsOptionsUserInfo).name.ToString
        MsgBox(myStr)
        MsgBox(oWordApplic.Dialog.CommandName)
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Returns the top margin as "上邊界:" (top margin) plus centimetres. For example, 72 points /
    ''' 28.35 ≈ 2.54 gives "上邊界:2.54cm". Any error gives an empty string.
    ''' </summary>
    Public Function getPageTopMargin() As String
        On Error GoTo errTrap
        Dim myTopM As Single = Convert.ToSingle(oDocument.PageSetup.TopMargin)
        myTopM = myTopM / 28.35
        Return "上邊界:" & Format(myTopM, "0.00") & "cm"
errTrap:
        Return ""
    End Function


    ''' <summary>
    ''' Same conversion for the bottom margin, labelled "下邊界:".
    ''' </summary>
    Public Function getPageBottomMargin() As String
        On Error GoTo errTrap
        Dim myBottomM As Single = Convert.ToSingle(oDocument.PageSetup.BottomMargin)
        myBottomM = myBottomM / 28.35
        Return "下邊界:" & Format(myBottomM, "0.00") & "cm"
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Same conversion for the left margin, labelled "左邊界:".
    ''' </summary>
    Public Function getPageLeftMargin() As String
        On Error GoTo errTrap
        Dim myLeftM As Single = Convert.ToSingle(oDocument.PageSetup.LeftMargin)
        myLeftM = myLeftM / 28.35
        Return "左邊界:" & Format(myLeftM, "0.00") & "cm"
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Same conversion for the right margin, labelled "右邊界:".
    ''' </summary>
    Public Function getPageRightMargin() As String
        On Error GoTo errTrap
        Dim myRightM As Single = Convert.ToSingle(oDocument.PageSetup.RightMargin)
        myRightM = myRightM / 28.35
        Return "右邊界:" & Format(myRightM, "0.00") & "cm"
errTrap:
        Return ""
    End Function


    ''' <summary>
    ''' Distance from the header to the page edge, labelled "頁首頁緣:", in centimetres.
    ''' </summary>
    Public Function getPageHeaderDistance() As String
        On Error GoTo errTrap

        Dim myHeaderD As Single = Convert.ToSingle(oDocument.PageSetup.HeaderDistance)
        myHeaderD = myHeaderD / 28.35
        Return "頁首頁緣:" & Format(myHeaderD, "0.00") & "cm"
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Distance from the footer to the page edge, labelled "頁尾頁緣:", in centimetres.
    ''' </summary>
    Public Function getPageFooterDistance() As String
        On Error GoTo errTrap
        Dim myFooter As Single = Convert.ToSingle(oDocument.PageSetup.FooterDistance)
        myFooter = myFooter / 28.35
        Return "頁尾頁緣:" & Format(myFooter, "0.00") & "cm"

errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Reads the paper-size enum value and turns it into a short name through namePaperSize.
    ''' </summary>
    Public Function getPagePaperSize() As String
        On Error GoTo errTrap
        Dim myPaperSize As Integer = oDocument.PageSetup.PaperSize
        Return namePaperSize(myPaperSize)

errTrap:
        Return ""

    End Function

    ''' <summary>
    ''' Page width in centimetres, without a label, for example "21.00cm".
    ''' </summary>
    Public Function getPageWidth() As String
        On Error GoTo errTrap
        Dim myPageW As Single = Convert.ToSingle(oDocument.PageSetup.PageWidth)
        myPageW = myPageW / 28.35
        Return Format(myPageW, "0.00") & "cm"

errTrap:
        Return ""

    End Function

    ''' <summary>
    ''' Page height in centimetres, without a label; any error gives an empty string.
    ''' </summary>
    Public Function getPageHeight() As String
        On Error GoTo errTrap
        Dim myPageH As Single = Convert.ToSingle(oDocument.PageSetup.PageHeight)
        myPageH = myPageH / 28.35
        Return Format(myPageH, "0.00") & "cm"
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Maps known WdPaperSize values to short names. Any other value stays blank and falls back to
    ''' its number as text.
    ''' </summary>
    Private Function namePaperSize(ByVal SizeIndex As Integer) As String
        Dim sName As String = ""
        Select Case SizeIndex
            Case Word.WdPaperSize.wdPaper10x14
                sName = "10x14"
            Case Word.WdPaperSize.wdPaper11x17
                sName = "11x17"
            Case Word.WdPaperSize.wdPaperLetter
                sName = "Letter"
            Case Word.WdPaperSize.wdPaperLetterSmall
                sName = "LetterS"
            Case Word.WdPaperSize.wdPaperLegal
                sName = "Legal"
            Case Word.WdPaperSize.wdPaperExecutive
                sName = "Executive"
            Case Word.WdPaperSize.wdPaperA3
                sName = "A3"
            Case Word.WdPaperSize.wdPaperA4
                sName = "A4"
            Case Word.WdPaperSize.wdPaperA4Small
                sName = "A4s"
            Case Word.WdPaperSize.wdPaperA5
                sName = "A5"
            Case Word.WdPaperSize.wdPaperB4
                sName = "B4"
            Case Word.WdPaperSize.wdPaperB5
                sName = "B5"
            Case Word.WdPaperSize.wdPaperCSheet
                sName = "CSheet"
            Case Word.WdPaperSize.wdPaperDSheet
                sName = "DSheet"
            Case Word.WdPaperSize.wdPaperESheet
                sName = "ESheet"
            Case Word.WdPaperSize.wdPaperFanfoldLegalGerman
                sName = "FanfoldLG"
            Case Word.WdPaperSize.wdPaperFanfoldStdGerman
                sName = "FanfoldSG"
            Case Word.WdPaperSize.wdPaperFanfoldUS
                sName = "FanfoldUS"
            Case Word.WdPaperSize.wdPaperFolio
                sName = "Folio"
            Case Word.WdPaperSize.wdPaperLedger
                sName = "Ledger"
            Case Word.WdPaperSize.wdPaperNote
                sName = "Note"
            Case Word.WdPaperSize.wdPaperQuarto
                sName = "Quarto"
            Case Word.WdPaperSize.wdPaperStatement
                sName = "Statement"
            Case Word.WdPaperSize.wdPaperTabloid
                sName = "Tabloid"
            Case Word.WdPaperSize.wdPaperEnvelope9
                sName = "Envelope9"
            Case Word.WdPaperSize.wdPaperEnvelope10
                sName = "Envelope10"
            Case Word.WdPaperSize.wdPaperEnvelope11
                sName = "Envelope11"
            Case Word.WdPaperSize.wdPaperEnvelope12
                sName = "Envelope12"
            Case Word.WdPaperSize.wdPaperEnvelope14
                sName = "Envelope14"
            Case Word.WdPaperSize.wdPaperEnvelopeB4
                sName = "EnvelopeB4"
            Case Word.WdPaperSize.wdPaperEnvelopeB5
                sName = "EnvelopeB5"
            Case Word.WdPaperSize.wdPaperEnvelopeB6
                sName = "EnvelopeB6"
            Case Word.WdPaperSize.wdPaperEnvelopeC3
                sName = "EnvelopeC3"
            Case Word.WdPaperSize.wdPaperEnvelopeC4
                sName = "EnvelopeC4"
            Case Word.WdPaperSize.wdPaperEnvelopeC5
                sName = "EnvelopeC5"
            Case Word.WdPaperSize.wdPaperEnvelopeC6
                sName = "EnvelopeC6"
            Case Word.WdPaperSize.wdPaperEnvelopeC65
                sName = "Envelopec65"
            Case Word.WdPaperSize.wdPaperEnvelopeDL
                sName = "EnvelopeDL"
            Case Word.WdPaperSize.wdPaperEnvelopeItaly
                sName = "EnvelopeItaly"
            Case Word.WdPaperSize.wdPaperEnvelopeMonarch
                sName = "EnvelopeMonarch"
            Case Word.WdPaperSize.wdPaperEnvelopePersonal
                sName = "EnvelopePersonal"
            Case Word.WdPaperSize.wdPaperCustom
                sName = "Custom"
        End Select

        ' Str puts a leading space before a non-negative number, so Trim is needed: an unlisted
        ' value n becomes " n" and then "n".
        Return IIf(Len(sName) > 0, sName, Trim(Str(SizeIndex)))

    End Function


    ''' <summary>
    ''' Returns "直式" for portrait and "橫式" for landscape. Any other value keeps "不明" (unknown).
    ''' </summary>
    Public Function getPageOrientation() As String
        On Error GoTo errTrap
        Dim myOrientatio As String = "不明"

        Select Case oDocument.PageSetup.Orientation
            Case Word.WdOrientation.wdOrientPortrait
                myOrientatio = "直式"
            Case Word.WdOrientation.wdOrientLandscape
                myOrientatio = "橫式"
        End Select

        Return myOrientatio
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Builds a range over the whole content and returns its text orientation as an integer. There
    ''' is no trap, so errors reach the caller.
    ''' </summary>
    Public Function getDocumentContentOrientation() As Integer

        Dim myRange As Word.Range = oDocument.Range(oDocument.Content.Start, oDocument.Content.End)
        Return myRange.Orientation

    End Function

    ''' <summary>
    ''' Gutter width in centimetres. With no error trap, a failure throws to the caller.
    ''' </summary>
    Public Function getPageGutter() As String
        Dim myPaperMargin As Double = Convert.ToSingle(oDocument.PageSetup.Gutter)
        myPaperMargin = myPaperMargin / 28.35
        Return Format(myPaperMargin, "0.00") & "cm"

    End Function

    ''' <summary>
    ''' Returns "左", "上" or "右" (left, top, right) for the gutter position; any unmatched value
    ''' stays "左".
    ''' </summary>
    Public Function getPageGutterPos() As String
        On Error GoTo errTrap
        Dim myGtPos As String = "左"
        Select Case oDocument.PageSetup.GutterPos
            Case Word.WdGutterStyle.wdGutterPosLeft
                myGtPos = "左"
            Case Word.WdGutterStyle.wdGutterPosTop
                myGtPos = "上"
            Case Word.WdGutterStyle.wdGutterPosRight
                myGtPos = "右"
        End Select

        Return myGtPos


errTrap:
        Return ""
    End Function

    Public Function GetDocumentTotalPage() As Long
        On Error GoTo errTrap
        Dim myPageCount As Long
        ' Counts pages over the whole content. Any error returns 0, which the header/footer
        ' getters treat as an empty document.
        myPageCount = oDocument.Content.ComputeStatistics(Word.WdStatistic.wdStatisticPages)
        Return myPageCount

errTrap:
        Return 0
    End Function

    ''' <summary>
    ''' Always looks at page 1 and its first section. The first-page header/footer is used only when
    ''' iSection is below that section's index and the section has a different first page. For
    ''' example, with section index 1, iSection 0 picks the first-page text and iSection 1 picks the
    ''' primary text. A HeaderIndex of 0 returns the header; any other value returns the footer.
    ''' </summary>
    Public Function GetPageHeaderFooterText(ByVal iSection As Integer, ByVal HeaderIndex As Integer) As String
        On Error GoTo errTrap
        Dim iPage As Integer = 1
        Dim totalPage As Long = GetDocumentTotalPage()
        ' A document with no pages, or a failed page count, returns an empty string.
        If iPage > totalPage Then Return ""
        Dim myRange As Word.Range = oDocument.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=iPage)

        Dim ssHDR, ssFTR As String
        oRange = myRange
        oSection = oRange.Sections.Item(1)
        If iSection < oSection.Index And oSection.PageSetup.DifferentFirstPageHeaderFooter Then
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Text
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Text
        Else
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text

        End If

        ' iSection is passed ByVal, so this assignment never reaches the caller.
        iSection = oSection.Index
        ' Header and footer text ends with a paragraph mark, so "Title" + vbCr comes back as
        ' "Title".
        ssHDR = Replace(ssHDR, vbCr, "")
        ssHDR = Replace(ssHDR, vbLf, "")
        ssFTR = Replace(ssFTR, vbCr, "")
        ssFTR = Replace(ssFTR, vbLf, "")
        ' IIf evaluates both arms, so both header and footer were already read; the condition only
        ' picks one.
        Return IIf(HeaderIndex = 0, ssHDR, ssFTR)

errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same page-1 section and first-page rule as GetPageHeaderFooterText, but returns the
    ''' font name of the whole header or footer range.
    ''' </summary>
    Public Function GetPageHeaderFooterFontName(ByVal iSection As Integer, ByVal HeaderIndex As Integer) As String
        On Error GoTo errTrap
        Dim iPage As Integer = 1
        Dim totalPage As Long = GetDocumentTotalPage()
        If iPage > totalPage Then Return ""
        Dim myRange As Word.Range = oDocument.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=iPage)

        Dim ssHDR, ssFTR As String
        oRange = myRange
        oSection = oRange.Sections.Item(1)
        If iSection < oSection.Index And oSection.PageSetup.DifferentFirstPageHeaderFooter Then
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Font.Name
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Font.Name
        Else
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Name
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Name

        End If
        Return IIf(HeaderIndex = 0, ssHDR, ssFTR)
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same selection rule, then sends the paragraph alignment, as an integer, to
    ''' NameAlignment. oRange is left pointing at the header or footer range.
    ''' </summary>
    Public Function GetPageHeaderFooterAlignment(ByVal iSection As Integer, ByVal HeaderIndex As Integer) As String
        On Error GoTo errTrap
        Dim iPage As Integer = 1
        Dim totalPage As Long = GetDocumentTotalPage()
        If iPage > totalPage Then Return ""
        Dim myRange As Word.Range = oDocument.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=iPage)

        Dim ssHDR, ssFTR As String
        oRange = myRange
        oSection = oRange.Sections.Item(1)
        If HeaderIndex = 0 Then
            If iSection < oSection.Index And oSection.PageSetup.DifferentFirstPageHeaderFooter Then
                oRange = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range
            Else
                oRange = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
            End If
        Else
            If iSection < oSection.Index And oSection.PageSetup.DifferentFirstPageHeaderFooter Then
                oRange = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range
            Else
                oRange = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
            End If
        End If
        Return NameAlignment(CInt(oRange.ParagraphFormat.Alignment))
errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same section rule and returns the font size as text; for example, 10.5 becomes
    ''' "10.5".
    ''' </summary>
    Public Function GetPageHeaderFooterFontSize(ByVal iSection As Integer, ByVal HeaderIndex As Integer) As String
        On Error GoTo errTrap
        Dim iPage As Integer = 1
        Dim totalPage As Long = GetDocumentTotalPage()
        If iPage > totalPage Then Return ""
        Dim myRange As Word.Range = oDocument.GoTo(What:=Word.WdGoToItem.wdGoToPage, Which:=Word.WdGoToDirection.wdGoToFirst, Count:=iPage)

        Dim ssHDR, ssFTR As Single
        oRange = myRange
        oSection = oRange.Sections.Item(1)

        If iSection < oSection.Index And oSection.PageSetup.DifferentFirstPageHeaderFooter Then
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Font.Size
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterFirstPage).Range.Font.Size
        Else
            ssHDR = oSection.Headers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Size
            ssFTR = oSection.Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Size
        End If

        iSection = oSection.Index
        Return IIf(HeaderIndex = 0, ssHDR, ssFTR).ToString

errTrap:
        Return ""
    End Function

    ''' <summary>
    ''' WholeStory replaces the user's selection with the whole story of the active document. The
    ''' indent in points is divided by 28.35 and rounded to two decimals through Format: 28.35
    ''' points gives "1.00", which becomes 1.
    ''' </summary>
    Public Function getSelectionFirstLineIndent() As Single
        On Error GoTo errTrap

        oWordApplic.Selection.WholeStory()
        Dim fsSize As Single = oWordApplic.Selection.ParagraphFormat.FirstLineIndent
        Return CSng(Format(fsSize / 28.35, "0.00"))
errTrap:
        Return 0
    End Function

    Public Function getParagraphsCount() As Long
        On Error GoTo errTrap
        ' Any error returns 0, the same as an empty count.
        Return oDocument.Paragraphs.Count()
errTrap:
        Return 0
    End Function


    ''' <summary>
    ''' Selects the whole story and returns the space before paragraphs in points, with no
    ''' conversion.
    ''' </summary>
    Public Function getSelectionSpaceBefore() As Single
        On Error GoTo errTrap
        Dim ssBefore As Single
        oWordApplic.Selection.WholeStory()
        ssBefore = oWordApplic.Selection.ParagraphFormat.SpaceBefore
        Return ssBefore
errTrap:
        Return 0
    End Function


    ''' <summary>
    ''' Selects the whole story and returns the space after paragraphs in points; any error returns
    ''' 0.
    ''' </summary>
    Public Function GetSelectionSpaceAfter() As Single
        On Error GoTo errTrap
        Dim ssAfter As Single
        oWordApplic.Selection.WholeStory()
        ssAfter = oWordApplic.Selection.ParagraphFormat.SpaceAfter
        Return ssAfter
errTrap:
        Return 0
    End Function

    ''' <summary>
    ''' Moves the selection to the start of the story, then searches forward for the text. The
    ''' late-bound Object means these calls are resolved at runtime. When Execute finds the text,
    ''' the selection moves onto it.
    ''' </summary>
    Public Function GetSelectionFindText(ByVal Findtext As String) As Boolean
        ' GetSelectionFindText
        On Error GoTo errTrap
        Dim myFindObj As Object
        myFindObj = oWordApplic.Selection
        myFindObj.HomeKey(Word.WdUnits.wdStory)
        With myFindObj.Find
            .ClearFormatting()
            .Forward = True
            .Text = Findtext
            Return .Execute()
        End With
errTrap:
        Return False
    End Function


End Class
