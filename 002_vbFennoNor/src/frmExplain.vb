' Shows an exam's summary items, each with its list of rule names, as an HTML page in the embedded
' browser, and docks the form near the bottom-right corner of the screen. Everything happens in
' Load, so the caller must set myExamFileID before showing the form. Load calls
' DisplayExamExplain, which reads the database and returns the whole page as one string.
Imports wellaLin
Imports kcMoccOffice
Public Class frmExplain
    Public myFileName As String
    Public myExamFileID As Long

    Private Sub frmExplain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub frmExplain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.WebBrowser1.DocumentText = DisplayExamExplain()

        ' Leaves a gap of one sixteenth of the screen height under the form: on a 1080-pixel
        ' screen with a 400-pixel form, Top = 680 - 67.5 = 612.5, which is converted to an
        ' Integer.
        Me.Top = (My.Computer.Screen.Bounds.Height - Me.Height) - _
                          (My.Computer.Screen.Bounds.Height / 16)
        Me.Left = My.Computer.Screen.Bounds.Width - Me.Width
    End Sub

    ''' <summary>
    ''' Builds the page in two nested passes. The outer pass reads the tbCourseSummary rows for
    ''' myExamFileID in NotesIndex order. For each of those rows, an inner query reads the
    ''' tbCourseRegulate rows that share its summaryID, in itemIndex order. Each summary becomes one
    ''' &lt;li&gt; holding its name, then the rule names, each prefixed with "‧" and separated by
    ''' &lt;br&gt;.
    ''' </summary>
    Private Function DisplayExamExplain() As String
        Dim strContent As String
        Dim myDBS As clssqlAccess
        Dim myDT, myDT2 As DataTable
        Dim i, k As Integer
        Dim strSQL As String
        Dim strResult As String
        strContent = "<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.1//EN' 'http://www.w3.org/TR/xhtml11/DTD/xhtml11.dtd'>"
        strContent = strContent + "<html xmlns='http://www.w3.org/1999/xhtml' >"

        strContent = strContent + "<head><title>MOCC3.0成績暨評分清單</title>" + _
                    "<STYLE type=text/css>" + _
                    "<!--" + _
                    ".welcome {FONT-WEIGHT: bold; FONT-SIZE: 16px; FONT-FAMILY: Verdana, Arial, Helvetica, sans-serif; color: #333399}" + _
                    ".heading {FONT-WEIGHT: normal; FONT-SIZE: 15px; FONT-FAMILY: Geneva, Arial, Helvetica, san-serif; color: #333399}" + _
                    ".Captions {FONT-WEIGHT: normal; FONT-SIZE: 14px; FONT-FAMILY: Geneva, Arial, Helvetica, san-serif; color: #333399}" + _
                    ".text {font-family: Geneva, Arial, Helvetica, sans-serif;font-size: 13px;}" + _
                    ".textRed {font-family: Geneva, Arial, Helvetica, sans-serif;font-size: 13px; color: #B60000}" + _
                    "-->" + _
                    "</STYLE>" + _
                    "</head>"
        strContent = strContent + "<body>" + _
                    "<table border='0' cellpadding='0' cellspacing='0' align='left'>" + _
                    "<tr><td class='welcome' align='left'>操作說明</td></tr>" + _
                    "<tr><td class='text'>"

        strContent = strContent + "<ol>"
        strSQL = "Select summaryID, SummaryName, getGradevalue From [tbCourseSummary]"
        ' The ID is concatenated into the SQL as a number; if the caller never set it, the Long
        ' field is 0.
        strSQL = strSQL & " where examAnsID=" & myExamFileID
        strSQL = strSQL + " order by NotesIndex"

        ' One access object serves both the outer query and every inner query.
        myDBS = New clssqlAccess(dbFileName.moccDbExamCourse, dbFileName.moccMdbPassWord)
        i = 0
        myDT = myDBS.dbDataTable(strSQL)
        While (i < myDT.Rows.Count)
            k = 0
            strResult = ""
            strSQL = "Select RegulateID, RegulateName From [tbCourseRegulate]" + _
                     " where summaryID =" & myDT.Rows(i).Item(0)
            strSQL = strSQL + " order by itemIndex"
            myDT2 = myDBS.dbDataTable(strSQL)
            While (k < myDT2.Rows.Count)
                ' The IIf adds <br> only before the second and later names, so two rules A and B
                ' give "‧A<br>‧B".
                strResult += IIf(Len(strResult) > 0, "<br>", "") & "‧" & myDT2.Rows(k).Item(1)
                k = k + 1
            End While
            ' A summary with no rule rows gets no list item at all.
            If Len(strResult) > 0 Then strContent += "<li>" & myDT.Rows(i).Item(1) & "<br>" & strResult & "</li>"

            i = i + 1
        End While

        strContent = strContent + "</ol>"
        strContent = strContent + "</td></tr></table>"
        strContent = strContent + "</body>"
        strContent = strContent + "</html>"
        Return strContent

    End Function
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub
End Class
