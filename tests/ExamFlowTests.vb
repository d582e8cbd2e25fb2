''' <summary>
''' The exam from the main form: start, answer, submit and grade, and the windows the main form
''' opens.
''' </summary>
Public Class ExamFlowTests
    ''' <summary>Starts the program and registers a candidate in the given mode and course.</summary>
    Private Sub RunMain(ByVal mode As String, ByVal course As Integer, ByVal ParamArray steps() As Func(Of Boolean))
        Fresh()
        ' The three opening steps run before the caller's, in list order, so a caller's first step
        ' finds the main form after the welcome, the candidate entry and the first answered
        ' message.
        Dim all As New List(Of Func(Of Boolean)) From {Welcome(mode, course), Person("陳考生", "B123456780"), Answer("Yes")}
        all.AddRange(steps)
        ' Run gets the program's message loop, started on frmExamChoice, together with the step
        ' list.
        Run(Sub()
                Application.Run(New frmExamChoice)
            End Sub, all.ToArray())
    End Sub

    Private Function Rows(ByVal db As String, ByVal sql As String) As DataRow()
        ' Each call opens its own clssqlAccess on the given database file with moccMdbPassWord,
        ' and Select() with no filter returns all rows as an array.
        Return New wellaLin.clssqlAccess(db, moccMdbPassWord).dbDataTable(sql).Select()
    End Function

    ''' <summary>The candidate makes the answer equal to the standard answer and reopens it.</summary>
    Private Sub MakeAnswerMatch(ByVal m As frmExamChoice)
        Dim answer As String = moccFilePathTestResult & moccAnsFileName
        ' The standard answer lies in the folder where the exam's file is first found, searching
        ' ExamMaterial recursively; its name comes from tbExamFiles.standardFileName.
        Dim standard As String = Path.GetDirectoryName(Directory.GetFiles(moccFilePath & "ExamMaterial", moccAnsFileName, SearchOption.AllDirectories)(0)) & "/" _
            & Scalar(moccDbExamClient, "Select standardFileName From [tbExamFiles] Where examFileName='" & moccAnsFileName & "'")
        ' Course 2 goes to Word and any other to Excel. The running application is quit before the
        ' copy overwrites the open answer, and a new instance opens the copied file so the next
        ' submit grades it.
        If moccCourseID = 2 Then
            m.cw.Quit()
            File.Copy(standard, answer, True)
            m.cw = New clsWordLib(True)
            m.cw.OpenFile(answer, False, True)
        Else
            m.cx.Quit()
            File.Copy(standard, answer, True)
            m.cx = New clsExcelLib(True)
            m.cx.OpenFile(answer, False, True)
        End If
    End Sub

    ''' <summary>
    ''' The exam is taken twice, the answer left as it is and then made to match: only matched
    ''' items count, and the totals are stored.
    ''' </summary>
    Private Sub TakeExamTwice(ByVal course As Integer)
        Dim listed As String = ""
        ' First the exam is started and submitted with the answer untouched and the message
        ' dismissed. Then it is started again, matched, submitted and dismissed. Last, the first
        ' exam list entry is read and the form closed.
        RunMain("rbExercise", course,
                OnForm(Of frmExamChoice)(Sub(m) m.btnStart.PerformClick()),
                OnForm(Of frmExamChoice)(Sub(m) m.btnSubmit.PerformClick()), Answer(),
                OnForm(Of frmExamChoice)(Sub(m)
                                             m.btnStart.PerformClick()
                                             MakeAnswerMatch(m)
                                             m.btnSubmit.PerformClick()
                                         End Sub), Answer(),
                OnForm(Of frmExamChoice)(Sub(m)
                                             listed = m.lbExam.Items(0).ToString
                                             m.Close()
                                         End Sub))
        ' There is one test row per submit, in TestID order, so tests(0) is the untouched answer
        ' and tests(1) the matched one.
        Dim tests = Rows(moccDbExamClient, "Select TestID, getGradevalue, FullGradeValue From [tbExamTest] Order by TestID")
        Assert.Equal(2, tests.Length)
        Dim exam As String = Scalar(moccDbExamClient, "Select examAnsID From [tbExamFiles] Where examFileName='" & moccAnsFileName & "'")
        ' The number of graded items is the count of regulate rows under the exam's summaries in
        ' the course database.
        Dim items As Integer = Rows(moccDbExamCourse, "Select r.RegulateID From [tbCourseRegulate] r Inner Join [tbCourseSummary] s On r.summaryID=s.summaryID Where s.examAnsID=" & exam).Length
        For Each t In tests
            Dim grades = Rows(moccDbExamClient, "Select GradeValue From [tbExamOfficeGrade] Where TestID=" & t(0))
            ' Each test stores one grade row per item, and the test's stored total equals the sum
            ' of those rows.
            Assert.Equal(items, grades.Length)
            Assert.Equal(CDbl(t(1)), grades.Sum(Function(g) CDbl(g(0))))
        Next
        ' The matched answer scores higher than the untouched one and reaches the full grade.
        Assert.True(CLng(tests(0)(1)) < CLng(tests(1)(1)))
        Assert.Equal(CLng(tests(1)(2)), CLng(tests(1)(1)))
        ' The first submit's message shows the first score after "成績: ".
        Assert.Contains("成績: " & tests(0)(1).ToString & " / ", Messages(1))
        ' The client row keeps the second test's total, and the exam list marks the exam "(已測驗)".
        Assert.Equal(tests(1)(1).ToString, Scalar(moccDbExamClient, "Select getTotalGradeValue From [tbExamClient]"))
        Assert.EndsWith("(已測驗)", listed)
    End Sub

    <Fact>
    Public Sub WordExamIsGradedAndStored()
        TakeExamTwice(0)
    End Sub

    <Fact>
    Public Sub ExcelExamIsGradedAndStored()
        TakeExamTwice(1)
    End Sub

    <Fact>
    Public Sub GradingListShowsTheExamsItemsInOrder()
        Dim page As String = ""
        RunMain("rbExercise", 0,
                OnForm(Of frmExamChoice)(Sub(m) m.btnExplain.PerformClick()),
                OnForm(Of frmExplain)(Sub(x)
                                          ' DisplayExamExplain is private, so it is found by
                                          ' reflection with the NonPublic and Instance flags, and
                                          ' the page it returns is kept.
                                          page = x.GetType().GetMethod("DisplayExamExplain", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(x, Nothing)
                                          x.btnClose.PerformClick()
                                      End Sub),
                OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        Dim last As Integer = 0
        For Each r In Rows(moccDbExamCourse, "Select s.SummaryName, r.RegulateName From [tbCourseSummary] s Inner Join [tbCourseRegulate] r On s.summaryID=r.summaryID Where s.examAnsID=201 Order by s.NotesIndex, r.itemIndex")
            ' Each summary name must appear as "<li>name<br>". Each item name, prefixed by "‧",
            ' must appear after the previous one, so the page follows NotesIndex and then
            ' itemIndex order.
            Assert.Contains("<li>" & r(0).ToString & "<br>", page)
            Assert.True(page.IndexOf("‧" & r(1).ToString, StringComparison.Ordinal) > last, r(1).ToString)
            last = page.IndexOf("‧" & r(1).ToString, StringComparison.Ordinal)
        Next
    End Sub

    <Fact>
    Public Sub StandardAnswerPicturesStepLeftAndRight()
        Dim seen As New List(Of String)
        RunMain("rbExercise", 1,
                OnForm(Of frmExamChoice)(Sub(m) m.btnStandard.PerformClick()),
                OnForm(Of frmStandard)(Sub(f)
                                           Assert.NotNull(f.PictureBox1.Image)
                                           seen.Add(f.Lbcount.Text & f.lbPicname.Text)
                                           f.btnleft.PerformClick()
                                           seen.Add(f.Lbcount.Text)
                                           f.btnRight.PerformClick()
                                           seen.Add(f.Lbcount.Text & f.lbPicname.Text)
                                           f.btnRight.PerformClick()
                                           f.btnleft.PerformClick()
                                           seen.Add(f.Lbcount.Text)
                                           f.btnClose.PerformClick()
                                       End Sub),
                OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        ' Left at the first picture stays at "2之1" and right moves to "2之2". Right at the last
        ' picture stays there, so the next left gives "2之1" again: the viewer stops at both ends
        ' and does not wrap.
        Assert.Equal({"2之1X301_1.jpg", "2之1", "2之2X301_2.jpg", "2之1"}, seen.ToArray())
    End Sub

    Private Sub Mount(ByVal source As String, ByVal target As String, ByVal bind As Boolean, Optional ByVal options As String = "")
        ' Bind mode runs "mount --bind" with any options, the source and the target through sh;
        ' otherwise it runs "umount target". A nonzero exit fails the test.
        Dim p = Process.Start("sh", "-c """ & If(bind, "mount --bind " & options & source & " ", "umount ") & target & """")
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    ''' <summary>
    ''' The grades go to a drive that the program finds; a drive gone before the export, or one
    ''' that is write-protected, gives the message. Connected mode writes to fennoNorCopy under the
    ''' fallback name, a standalone exam to fennoNorBatch under its exam-site code.
    ''' </summary>
    <Theory>
    <InlineData("rbConnect", "fennoNorCopy/ExamLN_1")>
    <InlineData("rbAlone", "fennoNorBatch/Room1232")>
    Public Sub GradesAreExportedToADrive(ByVal mode As String, ByVal target As String)
        ' Ticks keep the name unique. source is the real folder and drive the mount point over it,
        ' so files written to the drive end up under source.
        Dim drive As String = Path.Combine(Path.GetTempPath(), "fennoNorDrive" & Now.Ticks)
        Dim source As String = drive & "Data"
        Directory.CreateDirectory(drive)
        Directory.CreateDirectory(source)
        Mount(source, drive, True)
        Try
            RunMain(mode, 0,
                    OnForm(Of frmExamChoice)(Sub(m) m.btnExport.PerformClick()),
                    OnForm(Of FrmExamGradeExport)(Sub(x)
                                                      ' The export form lists the mounted folder as its
                                                      ' drive, with "/" appended.
                                                      Assert.Equal(drive & "/", x.cbDrive.Text)
                                                      ' First the drive is unmounted and its folder
                                                      ' deleted before Convert, which must give the
                                                      ' "找不到隨身碟" message.
                                                      Mount(source, drive, False)
                                                      Directory.Delete(drive)
                                                      x.btnConvert.PerformClick()
                                                  End Sub), Answer(),
                    OnForm(Of FrmExamGradeExport)(Sub(x)
                                                      Directory.CreateDirectory(drive)
                                                      ' Next the folder is remounted read-only, reloaded
                                                      ' and converted, and the message must not name the
                                                      ' candidate.
                                                      Mount(source, drive, True, "-o ro ")
                                                      x.btnReLoad.PerformClick()
                                                      x.btnConvert.PerformClick()
                                                  End Sub), Answer(),
                    OnForm(Of FrmExamGradeExport)(Sub(x)
                                                      Mount(source, drive, False)
                                                      ' Then it is remounted writable, and the export's
                                                      ' message names the candidate.
                                                      Mount(source, drive, True)
                                                      x.btnConvert.PerformClick()
                                                  End Sub), Answer(),
                    OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        Finally
            ' This runs even when a step fails; after the last step the mount is still in place,
            ' so this umount succeeds.
            Mount(source, drive, False)
        End Try
        ' Only connected mode leaves a server row.
        Assert.Equal(If(mode = "rbConnect", "1", "0"), Scalar(moccDbExamClient, "Select Count(*) From [tbExamServer]"))
        Assert.Contains("找不到隨身碟", Messages(1))
        Assert.DoesNotContain("陳考生", Messages(2))
        Assert.Contains("陳考生", Messages(3))
        ' The export is found through source at the target path plus the machine name and ".mdb",
        ' for example fennoNorBatch/Room1232 followed by the name for a standalone exam.
        Assert.True(File.Exists(source & "/" & target & My.Computer.Name & ".mdb"), Messages(3))
    End Sub

    <Fact>
    Public Sub GradedAnswerIsCopiedToTheChosenBackupFolder()
        ' FullName gives the absolute path that the tree walk splits.
        Dim backup As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "fennoNorBackup" & Now.Ticks)).FullName
        RunMain("rbExercise", 1,
                OnForm(Of frmExamChoice)(Sub(m) m.btnBackup.PerformClick()),
                OnForm(Of frmGetDirectory)(Sub(d)
                                               ' Expand the drive and each folder down to the backup folder, then select it, as clicks do.
                                               Dim node As TreeNode = d.tvwRoot.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Path.GetPathRoot(backup))
                                               ' For "/tmp/fennoNorBackup123" the root node "/" is
                                               ' found first; the rest splits into "tmp" and
                                               ' "fennoNorBackup123", each looked up among the
                                               ' children of the node expanded before it.
                                               For Each part In backup.Substring(node.Text.Length).Split("/"c)
                                                   node.Expand()
                                                   node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
                                               Next
                                               d.tvwRoot.SelectedNode = node
                                               d.btnOK.PerformClick()
                                           End Sub),
                OnForm(Of frmExamChoice)(Sub(m)
                                             m.btnStart.PerformClick()
                                             m.btnSubmit.PerformClick()
                                         End Sub), Answer(),
                OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        ' The chosen folder is stored with a trailing backslash.
        Assert.Equal(backup & "\", moccBackupPath)
        ' The submit copies the graded answer into the chosen folder.
        Assert.True(File.Exists(backup & "/" & moccAnsFileName))
    End Sub

    <Fact>
    Public Sub SavingAfterTheTimeIsOutRetriesBehindThePrompt()
        Dim prompt As String = ""
        RunMain("rbExercise", 0,
                OnForm(Of frmExamChoice)(Sub(m)
                                             m.btnStart.PerformClick()
                                             ' The result folder is deleted and the end time moved
                                             ' to now, so the time is out while the answer has no
                                             ' folder to go to, and the prompt follows.
                                             Directory.Delete(moccFilePathTestResult, True)
                                             moccEndTestDate = Now
                                         End Sub),
                OnForm(Of frmMsgDialog)(Sub(d)
                                            prompt = d.Text
                                            ' The folder is recreated inside the prompt, so the
                                            ' retry after OK can write the answer there.
                                            Directory.CreateDirectory(moccFilePathTestResult)
                                            d.OK_Button.PerformClick()
                                        End Sub), Answer(),
                OnForm(Of frmExamChoice)(Sub(m) m.Close()))
        ' The prompt speaks of the time running over, the timeout flag is set, the answer file
        ' exists and Messages(1) holds "評分完成".
        Assert.Contains("作答時間超過", prompt)
        Assert.True(fennoNortimeOutFlag)
        Assert.True(File.Exists(moccFilePathTestResult & moccAnsFileName))
        Assert.Contains("評分完成", Messages(1))
    End Sub
End Class
