Imports wellaLin
Imports System.IO

''' <summary>
''' Main form. It keeps the candidate, lists the exams of the chosen course, runs one exam in the
''' Word or Excel instance and grades the answer item by item against the standard answer file.
''' </summary>
Public Class frmExamChoice
    ''' <summary>
    ''' Set from the chosen list item in btnStart_Click; GradeExam uses it to pick the exam's
    ''' grading items and to set that exam's TestFlag.
    ''' </summary>
    Dim myExamAnsID As Long
    Dim myStandardFileName As String
    Dim myTestID As Long
    ''' <summary>
    ''' The same start text goes to TestID_CreateExamTest when the test row is created and to
    ''' UpdateExamGetGradeValue when the total is written.
    ''' </summary>
    Dim myStartTestDate As String
    ''' <summary>
    ''' The sum of GradeValue over every grading item of the exam's summaries. For items worth 2, 3
    ''' and 5 it is 10, and this is the denominator in the score shown after grading.
    ''' </summary>
    Dim myFullGradeValue As Long
    ''' <summary>
    ''' Exam length in minutes. The candidate form replaces it only with a value above zero.
    ''' </summary>
    Dim myExamPeriod As Integer = 15
    Dim myPersonName As String = ""
    ''' <summary>
    ''' Only one of cw and cx is used per exam: cw for course 2 and cx otherwise. Each is created in
    ''' btnStart_Click and quit in GradeExam.
    ''' </summary>
    Friend cw As clsWordLib
    Friend cx As clsExcelLib

    Private Sub frmExamChoice_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The candidate window opens over the shown main form. Without a saved candidate the
        ' program ends.
        If Not PersonInput() Then
            Me.Close()
            Return
        End If
        ' moccServerID is refreshed only when MoccOfficialExamIndex is 1; otherwise the value it
        ' already has is kept.
        If MoccOfficialExamIndex = 1 Then
            moccServerID = CreateServerIPX(New clssqlAccess(moccDbExamClient, moccMdbPassWord), moccServerID, _
                                           Environment.UserName, moccCourseID, MoccOfficialExamIndex)
        End If
        SetExamState(False)
    End Sub

    ''' <summary>
    ''' Returns False when the dialog leaves myPersonID at zero or below; fennoNorPersonID is then
    ''' left as it was. fennoNorPersonID must be assigned before SaveClient, which queries the
    ''' person by it.
    ''' </summary>
    Private Function PersonInput() As Boolean
        Dim frm As New FrmExamPersonInput
        frm.myPersonID = fennoNorPersonID
        frm.myIdentityCode = ""
        frm.ShowDialog()
        ' The candidate window ends by hiding, after which Mono leaves this form disabled.
        Me.Enabled = True
        frm.Dispose()
        If frm.myPersonID <= 0 Then Return False
        fennoNorPersonID = frm.myPersonID
        If frm.myExamPeriod > 0 Then myExamPeriod = frm.myExamPeriod
        SaveClient()
        ListExams()
        Return True
    End Function

    ''' <summary>
    ''' One tbExamClient row per computer holds the candidate now working on it.
    ''' </summary>
    Private Sub SaveClient()
        ' A tbExamPerson row must exist for fennoNorPersonID, because Rows(0) is read without a
        ' check.
        Dim sql As New clssqlAccess(moccDbExamClient, moccMdbPassWord)
        Dim person As DataRow = QueryTable(moccDbExamClient, "Select personName, IdentityCode From [tbExamPerson] Where personID=?", fennoNorPersonID).Rows(0)
        myPersonName = person(0).ToString
        moccClientCallName = My.Computer.Name
        Dim tb As DataTable = ParamTable("identityCode", person(1).ToString, "ClientCallName", moccClientCallName)
        ' The result is taken as this computer's existing ClientID; zero or less means no row has
        ' that ClientCallName yet.
        moccClientID = sql.InsertUpdateParameters("Select ClientID From [tbExamClient] Where ClientCallName=?", ParamTable("ClientCallName", moccClientCallName), False)
        If moccClientID <= 0 Then
            ' A new computer starts with getTotalGradeValue 0, and the value returned by the
            ' insert becomes moccClientID.
            moccClientID = sql.InsertUpdateParameters("Insert Into [tbExamClient] (identityCode, ClientCallName, getTotalGradeValue) Values(?,?,0)", tb, True)
        Else
            ' The existing row keeps its ClientID and score; only identityCode changes. tb lists
            ' identityCode before ClientCallName, which matches the order of the ? marks in both
            ' the insert and the update.
            sql.InsertUpdateParameters("Update [tbExamClient] Set identityCode=? Where ClientCallName=?", tb, True)
        End If
        lbPerson.Text = myPersonName & "  《" & moccCourseName & "》  " & NameExamType()
    End Sub

    Private Sub ListExams()
        lbExam.Items.Clear()
        ' Each item carries examAnsID as its data. Exams whose TestFlag was set by GradeExam get
        ' the tested marker after their name.
        For Each r As DataRow In QueryTable(moccDbExamClient, "Select examName, examAnsID, TestFlag From [tbExamFiles] Where courseID=? Order by examAnsID", moccCourseID).Rows
            lbExam.Items.Add(New myList(r(0).ToString & IIf(CBool(r(2)), " (已測驗)", ""), r(1)))
        Next
        ' Selecting the first exam means btnStart_Click has a selection whenever the course has
        ' exams.
        If lbExam.Items.Count > 0 Then lbExam.SelectedIndex = 0
    End Sub

    Private Function MaterialPath() As String
        ' Choose picks the folder by course: 1 gives no subfolder, 2 the Word folder and 3 the
        ' Excel folder. Any other course gives Nothing, which joins as empty text. For example,
        ' course 3 gives moccFilePath & "ExamMaterial\MaterialExcel2003\".
        Return moccFilePath & "ExamMaterial\" & Choose(moccCourseID, "", "MaterialWord2003\", "MaterialExcel2003\")
    End Function

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If lbExam.SelectedIndex = -1 Then
            MsgBox("請選擇一份試題 !!", MsgBoxStyle.Exclamation, "錯誤訊息")
            Return
        End If
        myExamAnsID = CType(lbExam.SelectedItem, myList).ItemData
        Dim exam As DataRow = QueryTable(moccDbExamClient, "Select examFileName, standardFileName From [tbExamFiles] Where examAnsID=?", myExamAnsID).Rows(0)
        moccAnsFileName = exam(0).ToString
        myStandardFileName = exam(1).ToString
        ' The candidate answers in a copy of the exam file.
        Directory.CreateDirectory(moccFilePathTestResult)
        ' The copy overwrites an earlier answer to the same exam, so a retake starts from the
        ' unchanged material file.
        File.Copy(MaterialPath() & moccAnsFileName, moccFilePathTestResult & moccAnsFileName, True)
        myFullGradeValue = QueryTable(moccDbExamCourse, "Select Sum(GradeValue) From [tbCourseRegulate] Where summaryID In (Select summaryID From [tbCourseSummary] Where examAnsID=?)", myExamAnsID).Rows(0)(0)
        myStartTestDate = Format(Now, "yyyy/M/dd HH:mm:ss")
        ' For a 15 minute period, a start at 10:00:00 ends at 10:15:00. Timer1_Tick counts down to
        ' this time.
        moccEndTestDate = DateAdd(DateInterval.Minute, myExamPeriod, Now)
        ' Cleared here so GradeExam's Save receives True only when Timer1_Tick ended this exam.
        fennoNortimeOutFlag = False
        myTestID = TestID_CreateExamTest(New clssqlAccess(moccDbExamClient, moccMdbPassWord), moccClientID, moccAnsFileName, myPersonName, myFullGradeValue, myStartTestDate)
        ' Course 2 runs in Word; every other course runs in Excel, matching the branches in
        ' GradeExam.
        If moccCourseID = 2 Then
            cw = New clsWordLib(True)
            cw.OpenFile(moccFilePathTestResult & moccAnsFileName, False, True)
            cw.WordCaption(myPersonName & " " & moccAnsFileName)
        Else
            cx = New clsExcelLib(True)
            cx.OpenFile(moccFilePathTestResult & moccAnsFileName, False, True)
            cx.ExcelCaption(myPersonName & " " & moccAnsFileName)
        End If
        SetExamState(True)
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Seconds left, which become negative once the end time has passed. For example, 125
        ' seconds shows as 2:05, and any negative value shows as 0:00.
        Dim sec As Long = DateDiff(DateInterval.Second, Now, moccEndTestDate)
        lbTime.Text = "剩餘時間 " & (Math.Max(sec, 0) \ 60) & ":" & Format(Math.Max(sec, 0) Mod 60, "00")
        If sec <= 0 Then
            fennoNortimeOutFlag = True
            GradeExam()
        End If
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        GradeExam()
    End Sub

    ''' <summary>
    ''' Saves the answer, opens the standard answer in a second, hidden instance and judges every
    ''' grading item of the exam. Only matched items count their points.
    ''' </summary>
    Private Sub GradeExam()
        ' Stopping the timer first means no later tick can call GradeExam again, including while
        ' the result message box is open.
        Timer1.Stop()
        Dim sql As New clssqlAccess(moccDbExamClient, moccMdbPassWord)
        Dim cw2 As clsWordLib = Nothing
        Dim cx2 As clsExcelLib = Nothing
        Dim wg As ownWordGrade
        Dim ans As ownWordAns
        Dim total As Single = 0
        If moccCourseID = 2 Then
            ' The candidate's file is saved before the standard answer is opened and any item is
            ' judged.
            cw.save(fennoNortimeOutFlag)
            cw2 = New clsWordLib(False)
            cw2.OpenFile(MaterialPath() & myStandardFileName, True, False)
        Else
            cx.Save(fennoNortimeOutFlag)
            cx2 = New clsExcelLib(False)
            cx2.OpenFile(MaterialPath() & myStandardFileName, True, False)
        End If
        ' Items come ordered by NotesIndex and then itemIndex, so grades are judged and saved in
        ' that order.
        Dim items As DataTable = QueryTable(moccDbExamCourse, "Select s.SummaryName, s.NotesIndex, r.itemIndex, r.RegulateName, r.articleID, r.PartStart, r.PartEnd, r.row1, r.col1, r.row2, r.col2, r.findText, r.findText2, r.PictrueFlag, r.GradeValue" _
            & " From [tbCourseSummary] s Inner Join [tbCourseRegulate] r On s.summaryID=r.summaryID Where s.examAnsID=? Order by s.NotesIndex, r.itemIndex", myExamAnsID)
        For Each r As DataRow In items.Rows
            wg = New ownWordGrade
            wg.GradeItem = r("RegulateName").ToString
            wg.PartStart = r("PartStart") : wg.PartEnd = r("PartEnd")
            wg.row1 = r("row1") : wg.col1 = r("col1") : wg.row2 = r("row2") : wg.col2 = r("col2")
            wg.findText = r("findText").ToString : wg.findText2 = r("findText2").ToString
            If moccCourseID = 2 Then
                ' articleID selects the check that is run, and both the answer and the standard
                ' instance are passed in. PictrueFlag is used only for Word.
                ans = Judge_WordArticle(r("articleID"), cw, cw2, wg, CBool(r("PictrueFlag")))
            Else
                ans = Judge_ExcelArticle(r("articleID"), cx, cx2, wg)
            End If
            ' There are no partial points: a matched item worth 5 gives 5, and an unmatched one
            ' gives 0.
            ans.AnsGrade = IIf(ans.AnsFlag, r("GradeValue"), 0)
            total += ans.AnsGrade
            ' Every item is saved, including those that scored 0.
            SaveExamGrade(sql, myTestID, r("SummaryName").ToString, wg.GradeItem, r("NotesIndex"), r("itemIndex"), ans.AnsGrade)
        Next
        UpdateExamGetGradeValue(sql, myTestID, total, myStartTestDate)
        ' CLng rounds half to even, so a total of 7.5 is stored as 8 and 6.5 as 6. The test row
        ' gets the unrounded total.
        sql.InsertUpdateParameters("Update [tbExamClient] Set getTotalGradeValue=? Where ClientID=?", ParamTable("getTotalGradeValue", CLng(total), "ClientID", moccClientID), True)
        sql.InsertUpdateParameters("Update [tbExamFiles] Set TestFlag=? Where examAnsID=?", ParamTable("TestFlag", True, "examAnsID", myExamAnsID), True)
        ' Both instances quit only after every item is judged, because each judge call reads from
        ' both.
        If moccCourseID = 2 Then
            cw.Quit() : cw2.Quit()
        Else
            cx.Quit() : cx2.Quit()
        End If
        ' The copy is made only when a backup folder was chosen, and only after the instances have
        ' quit.
        If Len(moccBackupPath) > 0 Then File.Copy(moccFilePathTestResult & moccAnsFileName, moccBackupPath & moccAnsFileName, True)
        SetExamState(False)
        ' Reloading the list shows the tested marker that was just set on this exam.
        ListExams()
        lbScore.Text = "成績 " & total & " / " & myFullGradeValue
        MsgBox("評分完成" & vbCrLf & "您的成績: " & total & " / " & myFullGradeValue, MsgBoxStyle.Information, "成績")
    End Sub

    Private Sub SetExamState(ByVal running As Boolean)
        btnStart.Enabled = Not running
        btnSubmit.Enabled = running
        lbExam.Enabled = Not running
        btnPerson.Enabled = Not running
        ' Export is offered only while no exam runs and only when MoccOfficialExamIndex is 1 or 2.
        btnExport.Enabled = Not running And (MoccOfficialExamIndex = 1 Or MoccOfficialExamIndex = 2)
    End Sub

    Private Function SelectedExamID() As Long
        ' With no selection the forms receive 0.
        If lbExam.SelectedIndex = -1 Then Return 0
        Return CType(lbExam.SelectedItem, myList).ItemData
    End Function

    Private Sub btnExplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExplain.Click
        Dim frm As New frmExplain
        frm.myExamFileID = SelectedExamID()
        frm.Show()
    End Sub

    Private Sub btnStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandard.Click
        Dim frm As New frmStandard
        frm.myexamAnsID = SelectedExamID()
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerson.Click
        ' The result is ignored. A cancelled dialog keeps the current candidate, because
        ' PersonInput assigns fennoNorPersonID only on success.
        PersonInput()
        SetExamState(False)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim frm As New FrmExamGradeExport
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim frm As New frmGetDirectory
        ' The backup path changes only when the dialog returns OK.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            moccBackupPath = frm.GetDirectory
            lbBackup.Text = moccBackupPath
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Rows of name and value in the layout InsertUpdateParameters reads: strings go as Char,
    ''' Booleans as Boolean and numbers as BigInt.
    ''' </summary>
    Private Function ParamTable(ByVal ParamArray items() As Object) As DataTable
        Dim tb As New DataTable
        tb.Columns.Add(0, Type.GetType("System.String"))
        tb.Columns.Add(1, Type.GetType("System.String"))
        tb.Columns.Add(2, Type.GetType("System.UInt32"))
        tb.Columns.Add(3, Type.GetType("System.UInt32"))
        ' Items must come as name and value pairs; an odd count makes items(i + 1) run past the
        ' end of the array.
        For i As Integer = 0 To items.Length - 1 Step 2
            Dim t As OleDb.OleDbType = OleDb.OleDbType.BigInt
            If TypeOf items(i + 1) Is String Then t = OleDb.OleDbType.Char
            If TypeOf items(i + 1) Is Boolean Then t = OleDb.OleDbType.Boolean
            tb.Rows.Add(items(i), items(i + 1), t, 50)
        Next
        Return tb
    End Function

    ''' <summary>
    ''' Runs a select whose ? marks take the values in order.
    ''' </summary>
    Private Function QueryTable(ByVal dbFile As String, ByVal sqlText As String, ByVal ParamArray values() As Object) As DataTable
        ' Each call opens its own connection and closes it after Fill. OleDb binds the ? marks by
        ' position, so the parameter names do not matter. Every value is bound as BigInt, so
        ' callers pass only numeric IDs.
        Dim conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & dbFile & "; Jet OLEDB:Database Password='" & moccMdbPassWord & "';")
        Dim da As New OleDb.OleDbDataAdapter()
        Dim tb As New DataTable
        da.SelectCommand = New OleDb.OleDbCommand(sqlText, conn)
        For i As Integer = 0 To values.Length - 1
            da.SelectCommand.Parameters.Add(New OleDb.OleDbParameter("@p" & i, OleDb.OleDbType.BigInt)).Value = values(i)
        Next
        conn.Open()
        da.Fill(tb)
        conn.Close()
        Return tb
    End Function
End Class
