Imports wellaLin

' clssqlAccess over the Jet stand-in, on a copy of the client database that the build makes from the shipped SQL.
Public Class DbTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance builds its own randomly named temp copy, since xUnit creates a new class
    ''' instance per test, and Dispose deletes it, so no test sees rows written by another.
    ''' </summary>
    Private ReadOnly dbFile As String = Path.Combine(Path.GetTempPath(), "dbtest" & Guid.NewGuid().ToString("N") & ".mdb")
    Private ReadOnly db As clssqlAccess

    Public Sub New()
        Fresh()
        ' The copy comes from ExamMaterial/MaterialBase under the test output folder; File.Copy
        ' fails if the target already exists, which the GUID in the name avoids.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExamMaterial", "MaterialBase", "dbfennoNorClient.mdb"), dbFile)
        ' The temp path is passed with its forward slashes turned into backslashes.
        db = New clssqlAccess(dbFile.Replace("/", "\"), "YOUR_MDB_PASSWORD")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(dbFile)
    End Sub

    ' The parameter table as FrmExamPersonInput and modExamFun build it: name, value, OleDbType, size.
    Private Shared Function Params(ParamArray rows()() As Object) As DataTable
        ' The integer column names become the strings "0" to "3". Each row holds a parameter name,
        ' value, OleDbType and size, and rows must follow the order of the ? marks, since OleDb
        ' binds them by position, not by name.
        Dim t As New DataTable
        t.Columns.Add(0, GetType(String))
        t.Columns.Add(1, GetType(String))
        ' The OleDbType enum values are held in a UInt32 column.
        t.Columns.Add(2, GetType(UInt32))
        t.Columns.Add(3, GetType(UInt32))
        For Each r In rows
            t.Rows.Add(r)
        Next
        Return t
    End Function

    ''' <summary>
    ''' The nine rows follow the column order of InsertPerson and of the update's set list. male is
    ''' an Integer sent as Boolean; email and notes get size 0 where the others get 20.
    ''' </summary>
    Private Shared Function Person(ByVal name As String, ByVal birth As String, ByVal code As String, ByVal male As Integer, ByVal hinder As Boolean) As DataTable
        Return Params(New Object() {"personName", name, OleDb.OleDbType.Char, 20}, New Object() {"ForeignName", "", OleDb.OleDbType.Char, 20},
                      New Object() {"BrithDate", birth, OleDb.OleDbType.Char, 20}, New Object() {"IdentityCode", code, OleDb.OleDbType.Char, 20},
                      New Object() {"MaleFlag", male, OleDb.OleDbType.Boolean, 20}, New Object() {"HomePhone", "02-1234", OleDb.OleDbType.Char, 20},
                      New Object() {"PersonEmail", "a@b.tw", OleDb.OleDbType.Char, 0}, New Object() {"PersonNotes", "", OleDb.OleDbType.Char, 0},
                      New Object() {"hinderFlag", hinder, OleDb.OleDbType.Boolean, 20})
    End Function

    Private Const InsertPerson As String = "Insert Into [tbExamPerson] (personName, ForeignName, BrithDate, IdentityCode, MaleFlag, HomePhone, PersonEmail, PersonNotes, hinderFlag,WriteDate) Values(?,?,?,?, ?,?,?,?,?, now())"
    ''' <summary>
    ''' The column order here differs from the insert: PersonNotes is index 6 and PersonEmail index
    ''' 7, so in the reads below index 4 is MaleFlag and 8 is hinderFlag.
    ''' </summary>
    Private Const LoadPerson As String = "Select Top 1 personName, ForeignName, BrithDate, IdentityCode, MaleFlag, HomePhone, PersonNotes,PersonEmail, hinderFlag From [tbExamPerson]"

    <Fact>
    Public Sub CandidateIsInsertedWithItsIdentityThenUpdatedAndReadBackAsTheFormDoes()
        ' The returned value is the new row's key, 2 for the first insert and 3 for the second;
        ' the count of 3 further down shows the copy already holds one candidate.
        Dim id As Long = db.InsertUpdateParameters(InsertPerson, Person("王小明", "1990/1/5", "A123456789", 1, True), True)
        Assert.Equal(2L, id)
        Assert.Equal(3L, CLng(db.InsertUpdateParameters(InsertPerson, Person("李小華", "1991/2/6", "B223456789", 0, False), True)))

        ' The update reuses Person's rows, so its set list must name the same nine columns in the
        ' same order as the insert.
        Dim upd As String = "Update [tbExamPerson] set personName=?, ForeignName=?, BrithDate=?, IdentityCode=?, MaleFlag=?, HomePhone=?, PersonEmail=?, PersonNotes=?, hinderFlag=?, writeDate=now() Where personID = " & id
        db.InsertUpdateParameters(upd, Person("王大明", "1990/12/25", "A123456789", 0, False), True)
        ' Two inserts plus the row already in the copy make 3, so the update must not have added a
        ' row.
        Assert.Equal(3.0F, db.CommandExecuteScalarLong("Select count(*) From [tbExamPerson]"))

        Dim t As DataTable = db.dbDataTable(LoadPerson & " where personID=" & id)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("王大明", t.Rows(0).Item(0).ToString)
        ' BrithDate is sent as the text "1990/12/25" but comes back as a Date.
        Assert.Equal(New Date(1990, 12, 25), CType(t.Rows(0).Item(2), Date))
        ' MaleFlag sent as 0 reads back as 0; after the second update below, 1 reads back as -1.
        Assert.Equal(0, CType(t.Rows(0).Item(4), Integer))
        ' The flag is read through its string form, "False" here.
        Assert.False(CBool(t.Rows(0).Item(8).ToString))

        ' The latest written candidate, as LoadPersonData picks it on start; Yes/No read back as Jet's -1.
        t = db.dbDataTable(LoadPerson & " Where personID>1 Order by WriteDate DESC, personID DESC")
        ' personID>1 skips the copy's own row, and when WriteDate values tie within one second,
        ' personID DESC puts row 3 ahead of row 2.
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("B223456789", t.Rows(0).Item(3).ToString)
        t = db.dbDataTable(LoadPerson & " where personID=3")
        Dim check As New CheckBox
        ' The string is assigned to a Boolean property by late conversion, so "False" clears the
        ' box.
        check.Checked = t.Rows(0).Item(8).ToString
        Assert.False(check.Checked)
        ' The second update sets MaleFlag and hinderFlag to true on the same row, to see how true
        ' values come back.
        db.InsertUpdateParameters(upd, Person("王大明", "1990/12/25", "A123456789", 1, True), True)
        t = db.dbDataTable(LoadPerson & " where personID=" & id)
        Assert.Equal(-1, CType(t.Rows(0).Item(4), Integer))
        check.Checked = t.Rows(0).Item(8).ToString
        Assert.True(check.Checked)
        ' Adding 0 turns the Yes/No value into a number, so true reads as -1.
        Assert.Equal(-1.0F, db.CommandExecuteScalarLong("Select MaleFlag+0 From [tbExamPerson] where personID=" & id))

        ' WriteDate, set by Jet's now(), is read back as text, parsed, and must lie within a
        ' minute of the test's clock.
        Dim written As Date = CDate(db.CommandExecuteScalarString("Select WriteDate From [tbExamPerson] where personID=" & id))
        Assert.InRange(written, Now.AddMinutes(-1), Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub TestRowKeepsDatesNumbersAndCutsTextToTheParameterSize()
        ' ansFileName has 24 characters and size 20, so it is stored as "A12345678902345_W201"
        ' with ".doc" cut off; the date text goes in as OleDbType.Date.
        Dim t As DataTable = Params(New Object() {"ClientID", 7, OleDb.OleDbType.BigInt, 0}, New Object() {"ansFileName", "A12345678902345_W201.doc", OleDb.OleDbType.Char, 20},
                                    New Object() {"starttestDate", "2024/3/02 14:05:09", OleDb.OleDbType.Date, 20}, New Object() {"FullGradeValue", 100, OleDb.OleDbType.Integer, 0})
        Dim id As Long = db.InsertUpdateParameters("Insert Into [tbExamTest] (ClientID, ansFileName, starttestDate, FullGradeValue) Values(?,?,?,?)", t, True)
        ' tbExamTest starts empty in the copy, so the first row's key is 1.
        Assert.Equal(1L, id)
        db.InsertUpdateParameters("Insert Into [tbExamOfficeGrade] (TestID, GradeValue) Values(?,?)",
                                  Params(New Object() {"TestID", id, OleDb.OleDbType.BigInt, 0}, New Object() {"GradeValue", 2.5, OleDb.OleDbType.Single, 0}), True)

        Dim row As DataRow = db.dbDataTable("Select ClientID, ansFileName, starttestDate, FullGradeValue From [tbExamTest]").Rows(0)
        Assert.Equal(7L, CLng(row(0)))
        Assert.Equal("A12345678902345_W201", row(1))
        Assert.Equal(New Date(2024, 3, 2, 14, 5, 9), CType(row(2), Date))
        Assert.Equal(100L, CLng(row(3)))
        ' The Single 2.5, summed, comes back as the string "2.5".
        Assert.Equal("2.5", db.CommandExecuteScalarString("Select sum(GradeValue) From [tbExamOfficeGrade] where TestID=" & id))
    End Sub

    <Fact>
    Public Sub CourseListFillsTheComboWithNamesAndIds()
        Dim cb As New ComboBox
        ' Only courses with courseID above 1 are listed; with False as the third argument no item
        ' is selected, so SelectedIndex stays -1.
        db.DbComboBox("Select courseName,courseID From [tbOfficeCourse] where courseID>1 order by courseIndex", cb, False)
        Assert.Equal(2, cb.Items.Count)
        Assert.Equal(-1, cb.SelectedIndex)
        Assert.Equal("Word", cb.Items(0).ToString)
        ' Each item is a myList whose ItemData holds the second selected column, courseID; Word
        ' comes first by courseIndex and course 3 second.
        Assert.Equal(3, CType(cb.Items(1), myList).ItemData)
        ' comboxFindSelectindeced returns the index of the item whose ItemData is 3, which is 1
        ' here.
        Assert.Equal(1, New clsUsual().comboxFindSelectindeced(cb, 3))
        ' Without the third argument the first item is selected, and in descending courseIndex
        ' order that is Excel.
        db.DbComboBox("Select courseName,courseID From [tbOfficeCourse] order by courseIndex DESC", cb)
        Assert.Equal(0, cb.SelectedIndex)
        Assert.Equal("Excel", cb.Text)
    End Sub

    <Fact>
    Public Sub ScalarsAndStatementsAndTheirErrorPaths()
        ' TestFlag True is stored as Jet's -1, which the +0 read below shows.
        db.CommandExecute("Insert Into [tbExamFiles] (examAnsID, courseID, TestFlag) Values(999, 2, True)")
        Assert.Equal(-1.0F, db.CommandExecuteScalarLong("Select TestFlag+0 From [tbExamFiles] Where examAnsID=999"))
        db.CommandExecute("Update [tbExamFiles] Set TestFlag=0")
        ' The update has no Where clause, so it clears the flag on every row.
        Assert.Equal(0.0F, db.CommandExecuteScalarLong("Select count(*) From [tbExamFiles] where TestFlag=True"))

        Assert.Equal("Word", db.CommandExecuteScalarString("Select courseName From [tbOfficeCourse] where courseName='Word' and courseID=2"))
        ' A query that finds no row gives 0 from the Long scalar and "" from the String scalar.
        Assert.Equal(0.0F, db.CommandExecuteScalarLong("Select personID From [tbExamPerson] Where IdentityCode='nobody'"))
        Assert.Equal("", db.CommandExecuteScalarString("Select personName From [tbExamPerson] Where IdentityCode='nobody'"))
        ' A missing table gives the same 0 and "" rather than an exception reaching the test.
        Assert.Equal(0.0F, db.CommandExecuteScalarLong("Select getTotalGradeValue From [tbNoSuchTable]"))
        Assert.Equal("", db.CommandExecuteScalarString("Select getTotalGradeValue From [tbNoSuchTable]"))
    End Sub

    <Fact>
    Public Sub EachDataSetHoldsOnlyItsOwnQuery()
        ' all is filled before the second query and still holds both course rows afterwards, so
        ' each call returns its own DataSet.
        Dim all As DataSet = db.dbDataSet("Select courseName From [tbOfficeCourse]")
        Dim one As DataSet = db.dbDataSet("Select courseName From [tbOfficeCourse] Where courseID=3")
        Assert.Equal(1, one.Tables(0).Rows.Count)
        Assert.Equal("Excel", one.Tables(0).Rows(0)(0))
        Assert.Equal(2, all.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub ServerRowKeepsTheExamMode()
        ' An id of 0 creates a new server row and returns its key; the last argument is what lands
        ' in OfficialExamIndex.
        Dim id As Long = CreateServerIPX(db, 0, "user", 2, 2)
        Assert.Equal("2", db.CommandExecuteScalarString("Select OfficialExamIndex From [tbExamServer] Where ServerID=" & id))
        id = CreateServerIPX(db, 0, "user", 2, 1)
        Assert.Equal("1", db.CommandExecuteScalarString("Select OfficialExamIndex From [tbExamServer] Where ServerID=" & id))
        ' Passing an existing id updates that row in place and returns the same id.
        Assert.Equal(id, CreateServerIPX(db, id, "user", 2, 2))
        Assert.Equal("2", db.CommandExecuteScalarString("Select OfficialExamIndex From [tbExamServer] Where ServerID=" & id))
    End Sub

    <Fact>
    Public Sub DriveListHoldsTheFirstFixedOrRemovableDrive()
        Dim cb As New ComboBox
        Dim u As New clsUsual
        u.boxListFilePathDESC(5, cb)
        ' The first fixed or removable drive must be listed with exactly one trailing "/"; a root
        ' named "/" trims to "" and becomes "/" again.
        Dim first As DriveInfo = DriveInfo.GetDrives().First(Function(d) d.DriveType = DriveType.Fixed Or d.DriveType = DriveType.Removable)
        Assert.Contains(first.Name.TrimEnd("/"c) & "/", cb.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub AlphabetNumeralFlagAndTextFilter()
        Dim u As New clsUsual
        ' The flag holds only for nonempty text of letters and digits: a hyphen, Chinese
        ' characters, a trailing space or "" all fail.
        Assert.True(u.TextProcessAlphabetNumeralFlag("MOCC2010A"))
        Assert.True(u.TextProcessAlphabetNumeralFlag("a9"))
        Assert.False(u.TextProcessAlphabetNumeralFlag(""))
        Assert.False(u.TextProcessAlphabetNumeralFlag("MOCC-2010"))
        Assert.False(u.TextProcessAlphabetNumeralFlag("考場01"))
        Assert.False(u.TextProcessAlphabetNumeralFlag("AB9 "))

        ' With no second argument the filter drops ', *, $ and | and keeps spaces. A second
        ' argument names the characters to drop, so "-/" turns "1990-12/25" into "19901225";
        ' Nothing gives "".
        Assert.Equal("OReilly a b", u.TextProcessFilter("O'Reilly *a$ b|"))
        Assert.Equal("19901225", u.TextProcessFilter("1990-12/25", "-/"))
        Assert.Equal("", u.TextProcessFilter(Nothing))
    End Sub
End Class
