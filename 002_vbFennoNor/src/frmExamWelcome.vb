' A welcome dialog where the user picks exercise, standalone exam or connected exam mode and a
' course; the choices are written into shared fields of dbFileName before the dialog closes with
' OK. On load it fills the course list from the database and proposes a batch exam code. On save
' it validates the selections and the code. Closing any other way shows frmEndIntroduce and ends
' the application.
Imports System.Drawing.Color
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports wellaLin
Public Class frmExamWelcome
    Private Sub rbExercise_CheckedChanged(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles rbExercise.CheckedChanged, _
                                                                       rbAlone.CheckedChanged, _
                                                                       rbConnect.CheckedChanged
        ' One handler serves all three radio buttons: the official flag is set unless exercise
        ' mode is on, and only connect mode disables the code box.
        dbFileName.moccOfficialFlag = Not rbExercise.Checked
        tbBatchExamCode.Enabled = Not rbConnect.Checked
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnSave.Click

        If rbExercise.Checked = False And rbConnect.Checked = False And rbAlone.Checked = False Then
            MsgBox("練習或考試請選擇一項 !!", MsgBoxStyle.Exclamation, "錯誤訊息")
            Return
        End If
        ' The default code is "MOCC"; only standalone mode replaces it with the typed code, so
        ' exercise and connect modes keep "MOCC".
        dbFileName.moccBatchExamCode = "MOCC"
        dbFileName.moccOfficialFlag = Not rbExercise.Checked
        If cbCourse.SelectedIndex = -1 Or cbCourse.Items.Count = 0 Then
            MsgBox("一定要選考試科目... !!", MsgBoxStyle.Exclamation, "錯誤訊息")
            Return
        End If
        Dim rData As myList
        rData = CType(cbCourse.Items(cbCourse.SelectedIndex), myList)

        dbFileName.moccCourseID = rData.ItemData
        dbFileName.moccCourseName = rData.Name

        If rbExercise.Checked = True Or rbAlone.Checked = True Then
            ' The exam index is 0 for exercise and 2 for standalone; connect mode sets it to 1
            ' further down.
            dbFileName.MoccOfficialExamIndex = CInt(IIf(rbAlone.Checked, 2, 0))
            If rbAlone.Checked Then
                dbFileName.moccBatchExamCode = CheckmoccBatchExamCode()
                ' A non-alphanumeric entry comes back as "MOCC", which is 4 characters, so it
                ' fails this test just as an alphanumeric code shorter than 6 does.
                If Len(dbFileName.moccBatchExamCode) < 6 Then
                    MsgBox("考場碼由監考者提供" & vbCrLf _
                         & "由英文字及數字組合, 字在6~15之間 " & vbCrLf _
                         & "您輸入:" & tbBatchExamCode.Text & vbCrLf _
                         & "有誤 !!", MsgBoxStyle.Exclamation, "錯誤訊息")
                    Return
                End If
            End If
        ElseIf rbConnect.Checked = True Then
            dbFileName.MoccOfficialExamIndex = 1
        End If

        ' Exercise mode gives 0; both exam modes give 1.
        dbFileName.fennoNorType = CType(IIf(rbExercise.Checked = True, 0, 1), Integer)
        dbFileName.moccServerIpFlag = rbConnect.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Function CheckmoccBatchExamCode() As String
        Dim isAlphabetNumberic As Boolean
        Dim mUtil As New clsUsual

        isAlphabetNumberic = mUtil.TextProcessAlphabetNumeralFlag(tbBatchExamCode.Text.Trim)
        ' The typed text is trimmed before it is checked and before it is returned.
        Return CStr(IIf(isAlphabetNumberic, tbBatchExamCode.Text.Trim, "MOCC"))
    End Function

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        showEndIntroduce()
    End Sub

    Private Sub showEndIntroduce()
        Dim frmEnd As New frmEndIntroduce
        frmEnd.ShowDialog()
    End Sub

    Private Sub frmExamWelcome_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close except btnSave's OK path shows the end dialog, then End terminates the whole
        ' process.
        If Me.DialogResult <> DialogResult.OK Then
            Dim frmEnd As New frmEndIntroduce
            frmEnd.ShowDialog()
            End
        End If

    End Sub

    Private Sub frmExamWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tbBatchExamCode.Text = CreateBatchExamCode()
        ' A previous mode is restored only when a course ID above 1 is already set, and only
        ' connect or exercise is restored. Otherwise no button is checked, so btnSave forces a
        ' choice.
        If dbFileName.moccCourseID > 1 Then
            rbConnect.Checked = dbFileName.moccOfficialFlag
            rbExercise.Checked = Not dbFileName.moccOfficialFlag
        End If
        BoxListCourse()
    End Sub

    Private Sub BoxListCourse()
        Dim mySQLstr As String
        Dim sql As clssqlAccess

        ' Course IDs of 1 or less are left out, matching the threshold used on load.
        mySQLstr = "Select courseName,courseID From [tbOfficeCourse] " _
                   & "where courseID>1 order by courseIndex"

        sql = New clssqlAccess(dbFileName.moccDbExamClient, dbFileName.moccMdbPassWord)
        sql.DbComboBox(mySQLstr, cbCourse, False)

    End Sub

    Private Function CreateBatchExamCode() As String
        Dim BatchExamCode As String = ""
        Dim Year As Long = DateAndTime.Year(DateAndTime.Now)
        Dim Month As Integer = DateAndTime.Month(DateAndTime.Now)
        ' In January of year Y the code is "MOCC" & (Y-1) & "A", so January counts as part of the
        ' term that began the previous August. Months 2 to 7 give "B".
        If Month = 1 Then
            Year = Year - 1
        End If
        Select Case Month
            Case 1, 8 To 12
                BatchExamCode = "A"
            Case 2 To 7
                BatchExamCode = "B"
        End Select
        Return "MOCC" & Year.ToString & BatchExamCode
    End Function

End Class   'frmExamWelcome
