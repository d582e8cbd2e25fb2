Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own windows. A timer calls the steps in turn while the program's dialogs
''' run; a step returns True once it has acted, and acts through BeginInvoke so that a dialog it
''' opens does not block the timer.
''' </summary>
Friend Module Ui
    Friend Messages As New List(Of String)
    Private snapshot As Boolean

    Friend Sub Run(ByVal start As Action, ByVal ParamArray steps() As Func(Of Boolean))
        Dim i As Integer = 0
        Dim deadline As Date = Now.AddSeconds(40)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If i < steps.Length AndAlso steps(i)() Then i += 1
                               ' A window that never comes ends the run: closing the welcome window would end it
                               ' with success, through the program's own End.
                               If Now > deadline Then
                                   Console.WriteLine("Stuck before step " & i & " with " & String.Join(",", OpenForms().Select(Function(f) f.GetType().Name)) & ": " & String.Join(" | ", Messages))
                                   Console.Out.Flush()
                                   Environment.Exit(1)
                               End If
                           End Sub
        Messages.Clear()
        t.Start()
        Try
            start()
        Finally
            t.Stop()
        End Try
        Assert.True(i = steps.Length, "stopped before step " & i & ": " & String.Join(" | ", Messages))
    End Sub

    Friend Function OpenForms() As Form()
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
    End Function

    ''' <summary>The step acts on the form of type T once it is the topmost window shown.</summary>
    Friend Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Boolean)
        Dim seen As Form = Nothing
        Return Function()
                   Dim f = OpenForms().LastOrDefault()
                   If Not TypeOf f Is T Then Return False
                   ' A form shown on the tick before, so that a dialog closing under it has left its loop.
                   If f IsNot seen Then
                       seen = f
                       Return False
                   End If
                   f.BeginInvoke(New MethodInvoker(Sub()
                                                       Try
                                                           act(CType(f, T))
                                                       Catch ex As Exception
                                                           Messages.Add(ex.ToString)
                                                           Console.WriteLine(ex.ToString)
                                                       End Try
                                                   End Sub))
                   Return True
               End Function
    End Function

    ''' <summary>Answers the message box shown with the given button, keeping its text.</summary>
    Friend Function Answer(Optional ByVal button As String = "OK") As Func(Of Boolean)
        Return Function()
                   Dim f = OpenForms().LastOrDefault()
                   If f Is Nothing OrElse f.GetType().Name <> "MessageBoxForm" Then Return False
                   Messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f).ToString)
                   f.BeginInvoke(New MethodInvoker(Sub() f.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()))
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Puts the databases and the program's state back as the build made them; the first call of
    ''' the run keeps the databases that the build copied.
    ''' </summary>
    Friend Sub Fresh()
        ' The test runner's application base has no trailing separator, which the program's paths expect.
        moccFilePath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
        moccDbExamCourse = moccFilePath & "ExamMaterial\MaterialBase\dbExamCourse.mdb"
        moccDbExamClient = moccFilePath & "ExamMaterial\MaterialBase\dbfennoNorClient.mdb"
        moccFilePathTestResult = moccFilePath & "TestResult\"
        Dim dir As String = moccFilePath & "ExamMaterial/MaterialBase/"
        For Each db In {"dbfennoNorClient", "dbExamCourse"}
            If Not snapshot Then File.Copy(dir & db & ".mdb", dir & db & ".pristine", True)
            File.Copy(dir & db & ".pristine", dir & db & ".mdb", True)
        Next
        snapshot = True
        fennoNorPersonID = 0
        moccCourseID = 1
        moccOfficialFlag = False
        MoccOfficialExamIndex = 0
        moccBackupPath = ""
        fennoNortimeOutFlag = False
    End Sub

    Friend Function Scalar(ByVal db As String, ByVal sql As String) As String
        Return New wellaLin.clssqlAccess(db, moccMdbPassWord).CommandExecuteScalarString(sql)
    End Function

    ''' <summary>Chooses mode and course on the welcome window and leaves it.</summary>
    Friend Function Welcome(ByVal mode As String, ByVal courseIndex As Integer) As Func(Of Boolean)
        Return OnForm(Of frmExamWelcome)(Sub(w)
                                             CType(w.Controls.Find(mode, True)(0), RadioButton).Checked = True
                                             w.cbCourse.SelectedIndex = courseIndex
                                             w.tbBatchExamCode.Text = "Room123"
                                             w.btnSave.PerformClick()
                                         End Sub)
    End Function

    ''' <summary>Fills the candidate window and saves it.</summary>
    Friend Function Person(ByVal name As String, ByVal id As String, Optional ByVal male As Boolean = True) As Func(Of Boolean)
        Return OnForm(Of FrmExamPersonInput)(Sub(p)
                                                 p.tbPersonName.Text = name
                                                 p.cbMM.Text = "5"
                                                 If male Then p.rbMale.Checked = True Else p.rbFemale.Checked = True
                                                 p.mtbIdentityCode.Text = id
                                                 p.tbExamSeat.Text = "12"
                                                 p.btnSave.PerformClick()
                                             End Sub)
    End Function
End Module
