''' <summary>
''' The program's start: the main form opens the candidate window, which opens the mode and course
''' choice; the candidate's data are checked and stored.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' The main form is run as the message loop inside Ui.Run's start action, while the timer
    ''' drives the windows it opens.
    ''' </summary>
    Private Function Main() As Action
        Return Sub()
                   Application.Run(New frmExamChoice)
               End Sub
    End Function

    <Fact>
    Public Sub StartChecksModeCourseAndCodeThenListsTheCoursesExams()
        ' Fresh restores both databases from their snapshot and resets the shared globals, so the
        ' IDs and values read below start from the build's state.
        Fresh()
        Dim exams As Integer = -1
        Dim code As String = ""
        ' Each rejected save is answered with OK, and Answer stores the box text in order, so
        ' Messages(0) to (2) match the three rejected saves. The fourth save, with Room123, leads
        ' to the candidate window, and the Yes answers the box shown after the candidate is saved.
        Run(Main(),
            OnForm(Of frmExamWelcome)(Sub(w)
                                          ' The code is read before anything changes, so it is the
                                          ' window's default. In VB, True converts to -1, so in
                                          ' month 1 of year Y the expected code is MOCC(Y-1)A, in
                                          ' months 2 to 7 it is MOCCYB, and otherwise MOCCYA.
                                          code = w.tbBatchExamCode.Text
                                          w.btnSave.PerformClick()
                                      End Sub), Answer(),
            OnForm(Of frmExamWelcome)(Sub(w)
                                          w.rbAlone.Checked = True
                                          w.btnSave.PerformClick()
                                      End Sub), Answer(),
            OnForm(Of frmExamWelcome)(Sub(w)
                                          w.cbCourse.SelectedIndex = 0
                                          w.tbBatchExamCode.Text = "ab-123"
                                          w.btnSave.PerformClick()
                                      End Sub), Answer(),
            OnForm(Of frmExamWelcome)(Sub(w)
                                          w.tbBatchExamCode.Text = "Room123"
                                          w.btnSave.PerformClick()
                                      End Sub),
            Person("王小明", "B123456780"), Answer("Yes"),
            OnForm(Of frmExamChoice)(Sub(m)
                                         exams = m.lbExam.Items.Count
                                         m.Close()
                                     End Sub))
        ' The default exam-site code names the term: January still counts to the last year's A term.
        Assert.Equal("MOCC" & (Now.Year + (Now.Month = 1)) & If(Now.Month >= 2 And Now.Month <= 7, "B", "A"), code)
        Assert.Contains("請選擇一項", Messages(0))
        Assert.Contains("一定要選考試科目", Messages(1))
        Assert.Contains("ab-123", Messages(2))
        ' The welcome window's results are read from globals. Fresh set the course ID to 1 and the
        ' exam index to 0, so a value of 2 in both shows that the accepted save changed them.
        Assert.Equal("Room123", moccBatchExamCode)
        Assert.Equal(2, MoccOfficialExamIndex)
        Assert.Equal(2, moccCourseID)
        Assert.True(exams > 0)
        ' The name is read back through the person ID global, and the identity code through this
        ' machine's name, so both come from the database and not from the form.
        Assert.Equal("王小明", Scalar(moccDbExamClient, "Select personName From [tbExamPerson] Where personID=" & fennoNorPersonID))
        Assert.Equal("B123456780", Scalar(moccDbExamClient, "Select identityCode From [tbExamClient] Where ClientCallName='" & My.Computer.Name & "'"))
    End Sub

    <Fact>
    Public Sub CandidateIsCheckedInExamModeThenAddedAndChanged()
        Fresh()
        Dim newID As Long
        ' Messages 0 to 3 come from the four saves on the new-candidate window. Messages 4 and 5
        ' come from the single save after editing, which raises two boxes, each answered Yes.
        Run(Main(),
            Welcome("rbAlone", 1),
            OnForm(Of FrmExamPersonInput)(Sub(p) p.btnSave.PerformClick()), Answer(),
            Person("李美", "F", False), Answer(),
            Person("李美", "F222222220", False), Answer(),
            Person("李美", "F222222222", False), Answer("Yes"),
            OnForm(Of frmExamChoice)(Sub(m)
                                         ' The ID is captured before editing, so the later
                                         ' equality shows that editing kept the same person rather
                                         ' than adding one.
                                         newID = fennoNorPersonID
                                         m.btnPerson.PerformClick()
                                     End Sub),
            OnForm(Of FrmExamPersonInput)(Sub(p)
                                              ' The edit window opens already filled with the
                                              ' stored name.
                                              Assert.Equal("李美", p.tbPersonName.Text)
                                              p.tbPersonName.Text = "李美華"
                                              p.btnSave.PerformClick()
                                          End Sub), Answer("Yes"), Answer("Yes"),
            OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        Assert.Contains("名字空欄", Messages(0))
        Assert.Contains("性別未選項", Messages(0))
        Assert.Contains("身分證空欄", Messages(0))
        Assert.Contains("性別與身分證號碼不符", Messages(1))
        Assert.Contains("身分證驗證錯誤", Messages(2))
        Assert.DoesNotContain("性別與身分證號碼不符", Messages(2))
        Assert.Contains("座位空欄", Messages(4))
        Assert.Contains("您確定要修正", Messages(5))
        Assert.Equal(newID, fennoNorPersonID)
        Assert.Equal("李美華", Scalar(moccDbExamClient, "Select personName From [tbExamPerson] Where personID=" & newID))
        ' One person above ID 1 after both saves shows that editing updated the row instead of
        ' inserting another, given the build's databases as Fresh restores them.
        Assert.Equal("1", Scalar(moccDbExamClient, "Select Count(*) From [tbExamPerson] Where personID>1"))
    End Sub

    <Fact>
    Public Sub LeavingWithoutACandidateShowsTheEndScreenAndEnds()
        Fresh()
        ' The form is kept so that, after the run, the test can check that it was closed or
        ' hidden.
        Dim main As frmExamChoice = Nothing
        Run(Sub()
                main = New frmExamChoice
                Application.Run(main)
            End Sub,
            Welcome("rbExercise", 0),
            OnForm(Of FrmExamPersonInput)(Sub(p) p.Close()),
            OnForm(Of frmEndIntroduce)(Sub(e) e.btnClose.PerformClick()))
        ' Either disposal or hiding passes. The person ID stays at the 0 that Fresh set, since no
        ' candidate was saved.
        Assert.True(main.IsDisposed OrElse Not main.Visible)
        Assert.Equal(0, fennoNorPersonID)
    End Sub

    <Fact>
    Public Sub IdentityCodeChecksum()
        ' Each rejected code changes one thing from the accepted one: the last digit, the second
        ' character, the leading letter, or the length (nine characters).
        Using p As New FrmExamPersonInput
            Assert.True(p.CheckIdentityCode("A123456789"))
            Assert.False(p.CheckIdentityCode("A123456788"))
            Assert.False(p.CheckIdentityCode("A323456789"))
            Assert.False(p.CheckIdentityCode("1123456789"))
            Assert.False(p.CheckIdentityCode("A12345678"))
        End Using
    End Sub
End Class
