' Collects an examinee's personal details on a form, checks them, and writes them to the
' tbExamPerson table through clssqlAccess. On load, the form fills its year and day lists and sets
' up the identity-code field. When myPersonID is above 1, it also reads the stored record back
' into the controls. btnSave_Click validates strictly only when moccOfficialFlag is set and fills
' defaults otherwise. It then looks up the person by identity code, asks for confirmation, inserts
' or updates through InsertUpdatePersonData, and hides the form. The public fields are read in the
' Load handler, so they only take effect when set before the form loads.
Imports vbFennoNor.modExamFun
Imports wellaLin
Imports kcMoccOffice.dbFileName


Public Class FrmExamPersonInput

    ''' <summary>
    ''' Values above 1 are treated as an existing record (load and "修正" wording); 0 or 1 are treated
    ''' as a new entry.
    ''' </summary>
    Public myPersonID As Long = 0
    Public myIdentityCode As String
    ''' <summary>
    ''' Set from the seat box on save and shown in the confirmation text, but it is not passed to
    ''' InsertUpdatePersonData.
    ''' </summary>
    Public myExamSeat As String
    ''' <summary>
    ''' Becomes True only after a confirmed save; FormClosing reads it to decide whether to show the
    ''' end dialog.
    ''' </summary>
    Dim personSaveFlag As Boolean = False

    ''' <summary>
    ''' When True, Load clears myPersonID after the form is filled, so later logic treats the entry
    ''' as new.
    ''' </summary>
    Public LoadPersonInitialFlag As Boolean
    ''' <summary>
    ''' Set from nExamPeriod on save; it is not part of the stored record built in
    ''' InsertUpdatePersonData.
    ''' </summary>
    Public myExamPeriod As Integer
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim u As New clsUsual
        Dim myFlag As Boolean
        Dim myBrithDate As String
        Dim sql As clssqlAccess

        Dim myPersonName, myForeignName As String
        ' This local hides the field of the same name, so the save never changes the public
        ' myIdentityCode.
        Dim myIdentityCode As String
        Dim myErrorSring As String
        Dim myMaleFlag As Integer
        Dim myPersonEmail As String
        Dim myPersonNotes As String
        Dim myhinderFlag As Boolean
        Dim myMsgText As String
        '判斷資料輸入是否正確

        myPersonName = u.TextProcessFilter(tbPersonName.Text.Trim, "")
        myForeignName = u.TextProcessFilter(tbForeignName.Text.Trim, "")
        myBrithDate = cbYYYY.Text & "/" & cbMM.Text & "/" & cbDD.Text

        ' Uses -1 for male and 0 for female, matching VB's True/False values; later checks only
        ' test for 0.
        myMaleFlag = IIf(rbMale.Checked, -1, 0)

        myErrorSring = ""
        myIdentityCode = UCase(mtbIdentityCode.Text.Trim)

        myPersonEmail = u.TextProcessFilter(tbPersonEmail.Text.Trim, "")

        myPersonNotes = u.TextProcessFilter(tbPersonNotes.Text.Trim, "")

        myExamSeat = u.TextProcessFilter(tbExamSeat.Text.Trim, "")
        ' Read every time, even when the period box is disabled; in that state CheckedChanged has
        ' reset it to 15.
        myExamPeriod = CType(nExamPeriod.Value, Integer)

        myMsgText = ""

        If Len(myPersonName) = 0 Then myErrorSring = "名字空欄"

        ' All errors are appended to myErrorSring with line breaks, so the user sees every problem
        ' in one message box.
        If moccOfficialFlag Then '比賽才檢查出生日不合理以及國民身份
            If Not IsDate(myBrithDate) Then
                myErrorSring += vbCrLf & "出生日期格式錯誤:" & myBrithDate
            Else
                Dim myYear As Integer
                ' DateDiff with Year counts calendar-year boundaries, not full years: a birth date
                ' in the last days of a year, checked early the next year, gives 1.
                myYear = DateDiff(DateInterval.Year, CType(myBrithDate, Date), Now)

                ' Accepts 1 to 100 inclusive. The message shows the matching birth-year range of
                ' current year minus 100 to current year minus 1.
                If myYear <= 0 Or myYear >= 101 Then
                    myErrorSring &= vbCrLf & "出生年:" & cbYYYY.Text & " (介於" _
                    & (DateTime.Now.Year - 100).ToString & "~" & (DateTime.Now.Year - 1).ToString & "之間)"
                End If

            End If


            If Not (rbMale.Checked Or rbFemale.Checked) And moccOfficialFlag Then
                myErrorSring &= vbCrLf & "性別未選項"
            End If

            '身分證正確性測試
            If Len(myIdentityCode) = 0 Then
                myErrorSring &= vbCrLf & "身分證空欄"
            Else
                ' Index 0 is the standard identity type, which also gets the masked input. Other
                ' types skip the gender-digit and checksum tests.
                If cbIdentity.SelectedIndex = 0 Then
                    ' The second character must be "1" for male and "2" for female. For example, a
                    ' female entry with "A1..." is reported as a mismatch.
                    If Mid(myIdentityCode, 2, 1) <> IIf(myMaleFlag = 0, "2", "1") Then
                        myErrorSring &= vbCrLf & "性別與身分證號碼不符"
                    End If
                    If Not CheckIdentityCode(myIdentityCode) Then
                        myErrorSring &= vbCrLf & "身分證驗證錯誤"
                    End If
                End If
            End If

        Else '練習考試不需要有出生日與身份證號碼
            ' In practice mode, invalid or blank input is replaced with fixed placeholders so the
            ' insert still has values for these columns.
            If Not IsDate(myBrithDate) Then myBrithDate = "1990/1/1"
            If Len(mtbIdentityCode.Text) < 10 Then myIdentityCode = "Z987654321"
        End If

        '資料輸入有誤
        If Len(myErrorSring) > 0 Then
            MsgBox("由於您輸入的資料" & vbCrLf & vbCrLf & myErrorSring & vbCrLf & vbCrLf & "敬請修後再輸入 !!", MsgBoxStyle.Exclamation, "錯誤訊息")
            Exit Sub
        End If

        ' Decided before the lookup below, so the prompt wording follows the ID the form was
        ' opened with, not the lookup result.
        myFlag = IIf(myPersonID > 1, False, True)


        '座號是空欄是否要繼續
        If moccOfficialFlag AndAlso Len(myExamSeat) = 0 Then
            myMsgText = "姓名: " & myPersonName
            myMsgText &= vbCr & "您的座位空欄"
            myMsgText &= vbCr & "確定要繼續 ?"

            If MsgBox(myMsgText, MsgBoxStyle.YesNo, "考生個人資料" & IIf(myFlag, "新增", "修正") & "提示") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If


        '進行資料新增/修改

        Dim myhomePhone As String
        myhomePhone = Trim(tbHomePhone.Text)
        myhinderFlag = cbHinderFlag.Checked

        sql = New clssqlAccess(moccDbExamClient, moccMdbPassWord)


        ' Re-resolves the record by identity code. InsertUpdatePersonData then inserts when this
        ' is 1 or less and updates the matched row otherwise.
        myPersonID = PersonID_IdentityCode(myIdentityCode)

        '先問是否要修改

        myMsgText = "您確定要" & IIf(myFlag, "新增", "修正")
        myMsgText &= vbCr & "姓名: " & myPersonName
        myMsgText &= vbCr & "外文名字: " & myForeignName
        myMsgText &= vbCr & "生日: " & myBrithDate
        myMsgText &= vbCr & "身分號碼: " & myIdentityCode
        myMsgText &= vbCr & "性別: " & IIf(myMaleFlag = 0, "女", "男")
        myMsgText &= vbCr & "電話: " & myhomePhone
        myMsgText &= vbCr & "座號: " & myExamSeat
        myMsgText &= vbCr & "Email: " & myPersonEmail
        myMsgText &= vbCr & "備註: " & myPersonNotes
        myMsgText &= vbCr & "的考生資料 ?"

        If MsgBox(myMsgText, MsgBoxStyle.YesNo, "考生個人資料" & IIf(myFlag, "新增", "修正") & "提示") = MsgBoxResult.No Then
            Exit Sub
        End If

        '確定要加入或修正的資料
        myPersonID = InsertUpdatePersonData(myPersonID, myPersonName, myForeignName, myBrithDate, _
                                            myIdentityCode, myMaleFlag, myhomePhone, myPersonEmail, _
                                            myPersonNotes, myhinderFlag)
        ' Setting the flag before hiding keeps FormClosing from showing the end dialog for a saved
        ' entry.
        personSaveFlag = True
        Me.Hide()
    End Sub

    Private Sub FrmPersonInput_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Shows the end dialog only when nothing was saved and no record ID is known; closing
        ' still proceeds.
        If Not personSaveFlag And myPersonID <= 0 Then
            showEndIntroduce()
            e.Cancel = False
        End If

    End Sub

    Private Sub FrmPersonInput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' fennoNorPersonID is shared program state; 1 or less shows the welcome dialog before the
        ' form is filled.
        If fennoNorPersonID <= 1 Then showWelcome()

        mtbIdentityCode.Text = myIdentityCode

        boxListYear()
        boxListDay()

        ' Selecting index 0 raises SelectedIndexChanged, which applies the letter-plus-nine-digits
        ' mask before any data is loaded.
        If cbIdentity.Items.Count > 0 Then cbIdentity.SelectedIndex = 0

        If myPersonID > 1 Then
            LoadPersonData()
        End If

        ToolTip1.SetToolTip(tbPersonName, "請輸入中文名字, 不能空欄 !!")
        ToolTip1.SetToolTip(mtbIdentityCode, "身分證一定要輸入, 不能空欄 !!")
        ClientUserName = ""


        If moccOfficialFlag = False Then
            tsBar.BackColor = Color.OldLace
        Else
            tsBar.BackColor = Color.YellowGreen
        End If


        If Len(moccServerCallName) > 0 Then
            btnUp.Enabled = False
        End If

        ' Runs after LoadPersonData, so the controls keep the loaded values while the ID is
        ' cleared.
        If LoadPersonInitialFlag Then myPersonID = 0

    End Sub

    Private Sub tbPersonName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbPersonName.KeyPress
        If e.KeyChar = vbCr Then
            tbForeignName.Focus()
        End If
    End Sub

    Private Sub txPersonName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbPersonName.Validating
        If Len(Trim(tbPersonName.Text)) = 0 Then
            ErrorProvider1.SetError(tbPersonName, "姓名必須填寫,不能空欄")
        Else
            ErrorProvider1.SetError(tbPersonName, "")
        End If
    End Sub

    ''' <summary>
    ''' Uppercases on each key press; the Enter key instead moves focus to the next field in the
    ''' entry order.
    ''' </summary>
    Private Sub mtbIdentityCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbIdentityCode.KeyPress
        If e.KeyChar = vbCr Then
            cbHinderFlag.Focus()
        Else
            mtbIdentityCode.Text = UCase(mtbIdentityCode.Text)
        End If
    End Sub

    Private Sub mtbIdentityCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbIdentityCode.Validating
        ' Only sets or clears the error icon. It never cancels focus, so the length rule is
        ' enforced at save time.
        If Len(Trim(mtbIdentityCode.Text)) = 10 Then
            ErrorProvider1.SetError(mtbIdentityCode, "")
        Else
            ErrorProvider1.SetError(mtbIdentityCode, "身分證必須填寫")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub showEndIntroduce()
        Dim frmEnd As New frmEndIntroduce
        frmEnd.ShowDialog()
    End Sub

    Private Sub tbPersonNotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbPersonNotes.KeyPress
        If e.KeyChar = vbCr Then btnSave.Focus()
    End Sub

    Private Sub tbForeignName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbForeignName.KeyPress
        If e.KeyChar = vbCr Then
            cbYYYY.Focus()
        End If
    End Sub

    Private Sub rbMale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbMale.KeyPress
        If e.KeyChar = vbCr Then
            rbFemale.Focus()
        End If
    End Sub

    Private Sub rbFemale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbFemale.KeyPress
        If e.KeyChar = vbCr Then
            cbIdentity.Focus()
        End If
    End Sub

    Private Sub cbIdentity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbIdentity.KeyPress
        If e.KeyChar = vbCr Then
            mtbIdentityCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the uppercasing after the key is applied, but only for the standard identity type.
    ''' </summary>
    Private Sub mtbIdentityCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mtbIdentityCode.KeyUp
        If cbIdentity.SelectedIndex = 0 Then
            mtbIdentityCode.Text = UCase(mtbIdentityCode.Text)
        End If
    End Sub

    Private Sub tbPersonEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbPersonEmail.KeyPress
        If e.KeyChar = vbCr Then
            tbPersonNotes.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Unchecking disables the period box and resets it to 15, so a non-flagged examinee always
    ''' saves a period of 15.
    ''' </summary>
    Private Sub cbHinderFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHinderFlag.CheckedChanged
        If cbHinderFlag.Checked Then
            nExamPeriod.Enabled = True
        Else
            nExamPeriod.Enabled = False
            nExamPeriod.Value = 15
        End If
    End Sub

    Private Sub cbHinderFlag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbHinderFlag.KeyPress
        If e.KeyChar = vbCr Then
            If cbHinderFlag.Checked Then
                nExamPeriod.Focus()
            Else
                tbHomePhone.Focus()
            End If

        End If
    End Sub

    Private Sub boxListYear()
        Dim i As Integer
        Dim myYear As Integer
        cbYYYY.Items.Clear()
        ' With current year N, the list runs from N-5 down to N-95 (91 entries), and the default
        ' shown is N-16.
        myYear = Year(Now) - 5

        For i = 0 To 90
            cbYYYY.Items.Add(myYear - i)
        Next
        cbYYYY.Text = Year(Now) - 16
    End Sub

    Private Sub boxListDay()
        Dim i As Integer
        cbDD.Items.Clear()
        ' Offers 1 to 31 for every month. Impossible dates such as the 31st of a short month are
        ' caught by IsDate on save in official mode.
        For i = 1 To 31
            cbDD.Items.Add(i)
        Next
        cbDD.SelectedIndex = 0
    End Sub

    Private Sub cbMM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbMM.KeyPress
        If e.KeyChar = vbCr Then
            cbDD.Focus()
        End If
    End Sub

    Private Sub cbYYYY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbYYYY.KeyPress
        If e.KeyChar = vbCr Then
            cbMM.Focus()
        End If
    End Sub

    Private Sub cbDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbDD.KeyPress
        If e.KeyChar = vbCr Then
            rbMale.Focus()
        End If
    End Sub

    Private Sub tbHomePhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbHomePhone.KeyPress
        If e.KeyChar = vbCr Then
            tbPersonEmail.Focus()
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        showWelcome()
    End Sub

    ''' <summary>
    ''' Index 0 forces one letter followed by nine digits. Any other type clears the mask so
    ''' free-form document numbers can be typed.
    ''' </summary>
    Private Sub cbIdentity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIdentity.SelectedIndexChanged


        If cbIdentity.SelectedIndex = 0 Then
            ToolTip1.SetToolTip(mtbIdentityCode, "身分證一定要輸入, 不能空欄 !!")
            mtbIdentityCode.Mask = "L000000000"
        Else
            ToolTip1.SetToolTip(mtbIdentityCode, "特殊身分考生請輸入指定證件號碼, 不能空欄 !!")
            mtbIdentityCode.Mask = ""
        End If
    End Sub

    Private Sub LoadPersonData()
        Dim sql As Object
        Dim SqlText As String
        Dim myDataTable As DataTable
        Dim myMaleFlag As Integer


        ' Columns are read back by position, so this select list order must match the Item(0) to
        ' Item(8) reads below.
        SqlText = "Select Top 1 personName, ForeignName, BrithDate, IdentityCode, MaleFlag, HomePhone, PersonNotes,PersonEmail, hinderFlag"
        SqlText &= " From [tbExamPerson]"
        ' In the shown callers this runs only when myPersonID is above 1, so the first branch is
        ' the one used.
        If myPersonID > 0 Then
            SqlText &= " where personID=" & myPersonID
        ElseIf LoadPersonInitialFlag Then
            SqlText &= " Where personID>1 Order by WriteDate DESC"
        End If
        sql = New clssqlAccess(moccDbExamClient, moccMdbPassWord)

        myDataTable = sql.dbDataTable(SqlText)
        If myDataTable.Rows.Count > 0 Then
            tbPersonName.Text = myDataTable.Rows(0).Item(0).ToString
            tbForeignName.Text = myDataTable.Rows(0).Item(1).ToString
            ' The stored birth date is split into the three combo boxes; each is assigned as text,
            ' not by list index.
            cbYYYY.Text = Year(CType(myDataTable.Rows(0).Item(2), Date))
            cbMM.Text = Month(CType(myDataTable.Rows(0).Item(2), Date))
            cbDD.Text = Microsoft.VisualBasic.Day(CType(myDataTable.Rows(0).Item(2), Date))
            mtbIdentityCode.Text = myDataTable.Rows(0).Item(3).ToString
            myMaleFlag = CType(myDataTable.Rows(0).Item(4), Integer)
            If myMaleFlag = 0 Then
                rbFemale.Checked = True
            Else
                rbMale.Checked = True
            End If
            tbHomePhone.Text = myDataTable.Rows(0).Item(5).ToString
            tbPersonNotes.Text = myDataTable.Rows(0).Item(6).ToString
            tbPersonEmail.Text = myDataTable.Rows(0).Item(7).ToString
            ' The field's text, such as "True" or "False", is converted to Boolean by VB when
            ' assigned to Checked.
            cbHinderFlag.Checked = myDataTable.Rows(0).Item(8).ToString
        End If
    End Sub


    Private Function InsertUpdatePersonData(ByVal PersonID As Long, ByVal myPersonName As String, _
                                            ByVal myForeignName As String, ByVal myBrithDate As String, _
                                            ByVal myIdentityCode As String, ByVal myMaleFlag As Integer, _
                                            ByVal myHomePhone As String, ByVal myPersonEmail As String, _
                                            ByVal myPersonNotes As String, ByVal myhinderFlag As Boolean) As Long
        Dim sql As clssqlAccess
        Dim myDataTable As New DataTable
        Dim myDataRow As DataRow
        Dim SqlText As String

        ' Each row describes one parameter: column name, value, OleDb type and a numeric setting.
        ' Rows are added in the same order as the ? placeholders in both statements below, so keep
        ' them in step when adding a column.
        myDataTable.Columns.Add(0, System.Type.GetType("System.String"))
        myDataTable.Columns.Add(1, System.Type.GetType("System.String"))
        myDataTable.Columns.Add(2, System.Type.GetType("System.UInt32"))
        myDataTable.Columns.Add(3, System.Type.GetType("System.UInt32"))

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "personName"
        myDataRow.Item(1) = myPersonName
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "ForeignName"
        myDataRow.Item(1) = myForeignName
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "BrithDate"
        myDataRow.Item(1) = myBrithDate
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        ' These three literal codes get a suffix: the last five digits of the current time in
        ' hhmmss form. For example, 10:23:45 gives "102345", then "02345", so "A123456789" is
        ' stored as "A12345678902345".
        If myIdentityCode = "A123456789" Or myIdentityCode = "A100000001" Or myIdentityCode = "A200000003" Then
            myIdentityCode &= Microsoft.VisualBasic.Right(Format(Now, "hhmmss"), 5)
        End If
        myDataRow.Item(0) = "IdentityCode"
        myDataRow.Item(1) = myIdentityCode
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "MaleFlag"
        myDataRow.Item(1) = myMaleFlag
        myDataRow.Item(2) = OleDb.OleDbType.Boolean
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "HomePhone"
        myDataRow.Item(1) = myHomePhone
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)


        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "PersonEmail"
        myDataRow.Item(1) = myPersonEmail
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 0
        myDataTable.Rows.Add(myDataRow)


        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "PersonNotes"
        myDataRow.Item(1) = myPersonNotes
        myDataRow.Item(2) = OleDb.OleDbType.Char
        myDataRow.Item(3) = 0
        myDataTable.Rows.Add(myDataRow)

        myDataRow = myDataTable.NewRow
        myDataRow.Item(0) = "hinderFlag"
        myDataRow.Item(1) = myhinderFlag
        myDataRow.Item(2) = OleDb.OleDbType.Boolean
        myDataRow.Item(3) = 20
        myDataTable.Rows.Add(myDataRow)

        sql = New clssqlAccess(moccDbExamClient, moccMdbPassWord)

        ' This tests the form field myPersonID, not the PersonID argument. After btnSave_Click's
        ' lookup, both hold the same value.
        If myPersonID <= 0 Then
            SqlText = "Select personID From [tbExamPerson] Where IdentityCode='" & Replace(myIdentityCode, "'", "''") & "'"
            myPersonID = sql.CommandExecuteScalarLong(SqlText)
        End If

        ' Clears TestFlag on every row of tbExamFiles. This runs before both the insert and the
        ' update paths.
        SqlText = "Update [tbExamFiles] Set TestFlag=0"
        sql.CommandExecute(SqlText)

        ' An ID of 1 or less means insert. WriteDate is stamped with now(), and the value returned
        ' by InsertUpdateParameters becomes the new person ID.
        If myPersonID <= 1 Then
            SqlText = "Insert Into [tbExamPerson]"
            SqlText &= " (personName, ForeignName, BrithDate, IdentityCode, MaleFlag, HomePhone, PersonEmail, PersonNotes, hinderFlag,WriteDate)"
            SqlText &= " Values(?,?,?,?, ?,?,?,?,?, now())"
            Return sql.InsertUpdateParameters(SqlText, myDataTable, True)
        End If

        SqlText = "Update [tbExamPerson] set"
        SqlText &= " personName=?"
        SqlText &= ", ForeignName=?"
        SqlText &= ", BrithDate=?"
        SqlText &= ", IdentityCode=?"
        SqlText &= ", MaleFlag=?"
        SqlText &= ", HomePhone=?"
        SqlText &= ", PersonEmail=?"
        SqlText &= ", PersonNotes=?"
        SqlText &= ", hinderFlag=?"
        SqlText &= ", writeDate=now()"
        ' The ID is a Long, so concatenating it directly is limited to digits; the other values go
        ' through parameters.
        SqlText &= " Where personID = " & myPersonID


        sql.InsertUpdateParameters(SqlText, myDataTable, True)
        Return myPersonID

    End Function

    ''' <summary>
    ''' Returns the PersonID whose IdentityCode matches, doubling any single quote so the value
    ''' stays inside the SQL string literal.
    ''' </summary>
    Private Function PersonID_IdentityCode(ByVal myIdentityCode As String) As Long
        Dim sql As clssqlAccess
        Dim SqlText As String
        sql = New clssqlAccess(moccDbExamClient, moccMdbPassWord)
        SqlText = "Select PersonID From [tbExamPerson] where IdentityCode='" & Replace(myIdentityCode, "'", "''") & "'"
        Return sql.CommandExecuteScalarLong(SqlText)
    End Function


    ''' <summary>
    ''' Opens the welcome dialog modally, then re-reads the shared mode flag and course name so the
    ''' status bar matches their current values. Official mode uses red labels and a yellow-green
    ''' bar; practice mode uses gray and old lace.
    ''' </summary>
    Private Sub showWelcome()
        Dim frm1 As New frmExamWelcome
        frm1.ShowDialog()
        frm1 = Nothing
        tlbExamType.Text = NameExamType()
        tlbExamType.ForeColor = IIf(moccOfficialFlag, Color.Red, Color.Gray)
        If moccOfficialFlag = False Then
            tsBar.BackColor = Color.OldLace
        Else
            tsBar.BackColor = Color.YellowGreen
        End If

        tlbcourseName.Text = "《" & moccCourseName & "》"
        tlbcourseName.ForeColor = IIf(moccOfficialFlag, Color.Red, Color.DimGray)
    End Sub

    ''' <summary>
    ''' Returns True only when every test passes and the result code is "S0". Any "E" code, from
    ''' wrong length to a failed checksum, gives False.
    ''' </summary>
    Public Function CheckIdentityCode(ByVal strID As String) As Boolean
        Dim i As Integer, j As Long
        Dim str1 As String, H As Long
        Dim myStrError As String

        i = 0
        myStrError = ""
        If strID <> "" And Len(strID) = 10 Then
            ' The first character's code must lie in 64 to 91. The second character must be "1" or
            ' "2", and positions 2 to 10 must have codes in 47 to 58.
            If Asc(Microsoft.VisualBasic.Left(strID, 1)) < 64 Or Asc(Microsoft.VisualBasic.Left(strID, 1)) > 91 Then
                myStrError = "E2"
            Else
                If Mid(strID, 2, 1) <> "1" And Mid(strID, 2, 1) <> "2" Then
                    myStrError = "E3"
                Else
                    For i = 2 To Len(strID)
                        If Asc(Mid(strID, i, 1)) < 47 Or Asc(Mid(strID, i, 1)) > 58 Then
                            myStrError = "E4"
                            Exit For
                        End If
                    Next
                    If myStrError <> "E4" Then
                        str1 = "A10B11C12D13E14F15G16H17I34J18K19L20M21N22O35P23Q24R25S26T27U28V29W32X30Y31Z33"
                        ' Finds the first letter in the table string and takes the two characters
                        ' right after it. These replace the letter, so the string grows from 10 to
                        ' 11 characters.
                        strID = Mid(str1, InStr(str1, UCase(Microsoft.VisualBasic.Left(strID, 1))) + 1, 2) & Mid(strID, 2)
                        j = 2
                        ' The first of the two inserted digits has weight 1. The loop then weights
                        ' positions 2 to 10 by 9 down to 1, multiplying each one-character string
                        ' by i through VB's numeric coercion.
                        H = CType(Microsoft.VisualBasic.Left(strID, 1), Long)
                        For i = 9 To 1 Step -1
                            H = H + (Mid(strID, CType(j, Integer), 1) * i)
                            j = j + 1
                        Next i

                        ' The last character must equal the final digit of 10 minus H's last
                        ' digit. If H is 137, then 10-7 gives "3"; if H is 140, then 10-0 is 10,
                        ' whose last digit "0" is required.
                        If Asc(Microsoft.VisualBasic.Right(strID, 1)) = Asc(Microsoft.VisualBasic.Right(10 - Microsoft.VisualBasic.Right(H, 1), 1)) Then
                            myStrError = "S0"
                        Else
                            myStrError = "E0"
                        End If
                    End If
                End If
            End If
        Else
            myStrError = "E1"
        End If
        Return IIf(myStrError = "S0", True, False)
    End Function

End Class
