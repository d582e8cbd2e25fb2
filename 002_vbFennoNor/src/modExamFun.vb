' Records exam sessions and graded results in database tables, and grades Word documents by
' comparing one document, cw, against a second, cw2, one check item at a time. Each database
' routine builds a four-column parameter table (name, value, OleDb type, size) whose rows must
' follow the order of the ? placeholders in its SQL, then passes both to InsertUpdateParameters.
' Judge_WordArticle picks a check by article number, reads the same property from both documents
' through clsWordLib getters or hands the work to a Judge helper, and sets AnsFlag by plain string
' equality of Anstest and Anstest2. Helpers report a failure by making the two strings differ,
' usually a message in Anstest and an empty Anstest2. Tolerance checks turn near-equal "cm" values
' into exact matches by copying one side over the other.
Imports Microsoft.Office.Interop
Imports vbFennoNor.modExamType
Imports wellaLin.clsString
Imports wellaLin.clsDataTable

''' <summary>
''' The module keeps no fields of its own. The database routines read the client and server call
''' names, the answer file name, the end time and the exam mode from dbFileName, so those must be
''' set before any of these routines is called.
''' </summary>
Module modExamFun
    ''' <summary>
    ''' Maps the exam mode index held in dbFileName to its display label. Indexes 0, 1 and 2 each
    ''' have a label; any other index returns an empty string, because the result is cleared before
    ''' the Select.
    ''' </summary>
    Public Function NameExamType() As String
        NameExamType = ""
        ' The index is read from dbFileName on every call, so the label follows any change made
        ' there between calls.
        Select Case dbFileName.MoccOfficialExamIndex
            Case 0 : NameExamType = "單機練習"
            Case 1 : NameExamType = "連線考試"
            Case 2 : NameExamType = "單機考試"
        End Select
    End Function
    ''' <summary>
    ''' Writes a server login record and returns its ID. A myServerID of 1 or less is taken as "no
    ''' record yet" and causes an insert, which returns whatever InsertUpdateParameters yields when
    ''' its third argument is True. A larger ID updates that row and is returned unchanged. Both
    ''' paths stamp LoginDate and LogoutDate with the database's now(), so after each call the two
    ''' columns hold the same moment.
    ''' </summary>
    Public Function CreateServerIPX(ByVal mydbp As wellaLin.clssqlAccess,
                                    ByVal myServerID As Long, ByVal myServerUserName As String,
                                    ByVal myCourseID As Integer,
                                    ByVal myOfficialExamIndex As Integer) As Long
        Dim SQL As String
        ' Each row of this table describes one ? placeholder: column 0 holds the field name,
        ' column 1 the value as text, column 2 the OleDb type code and column 3 the size. Rows are
        ' added in the same order as the placeholders, because positional OleDb parameters are
        ' matched by order and not by name.
        Dim myTable As New DataTable
        myTable.Columns.Add(0, Type.GetType("System.String"))
        myTable.Columns.Add(1, Type.GetType("System.String"))
        myTable.Columns.Add(2, Type.GetType("System.UInt32"))
        myTable.Columns.Add(3, Type.GetType("System.UInt32"))
        Dim myRow As DataRow
        Dim myifsinmacstring As String
        ' The ServerIp parameter is filled from this fixed string rather than from an argument, so
        ' every insert or update writes the same value into ServerIp.
        myifsinmacstring = "AA"
        myRow = myTable.NewRow()
        ' Char parameters carry a size of 20. The same row layout repeats for each of the four
        ' parameters, which keeps the table aligned with the four ? marks used by both SQL
        ' statements.
        myRow(0) = "ServerIp" : myRow(1) = myifsinmacstring : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "ServerUserName" : myRow(1) = myServerUserName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        ' ServerCallName comes from dbFileName and not from the arguments, so it must be set
        ' before this call or the row stores whatever is there.
        myRow(0) = "ServerCallName" : myRow(1) = dbFileName.moccServerCallName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        ' The exam index is stored in the String column and typed as Integer for the provider. The
        ' size of 20 is carried along, although a fixed-width integer does not use it.
        myRow(0) = "OfficialExamIndex" : myRow(1) = myOfficialExamIndex : myRow(2) = OleDb.OleDbType.Integer : myRow(3) = 20
        myTable.Rows.Add(myRow)
        ' Both branches reuse the same parameter table. This works because the insert column list
        ' and the update SET list name the four parameters in the same order.
        If myServerID <= 1 Then
            SQL = "Insert Into [tbExamServer]"
            SQL &= " (ServerIp,ServerUserName,ServerCallName,  OfficialExamIndex, LoginDate, LogoutDate)"
            SQL &= " Values(?,?,?,?,now(),now())"
            ' The function result is the return value of InsertUpdateParameters, so the caller
            ' receives whatever that method reports for the new row.
            CreateServerIPX = mydbp.InsertUpdateParameters(SQL, myTable, True)
        Else
            SQL = "Update [tbExamServer] set"
            SQL &= " ServerIp=?"
            SQL &= ", ServerUserName=?"
            SQL &= ", ServerCallName=?"
            SQL &= ", OfficialExamIndex=?"
            SQL &= ", LoginDate=now()"
            SQL &= ", LogoutDate=now()"
            ' The ID is appended to the SQL text as a number. Only the four fields above are
            ' parameters, so the WHERE clause has no placeholder and needs no table row.
            SQL &= " Where ServerID = " & myServerID
            mydbp.InsertUpdateParameters(SQL, myTable, True)
            ' The update path ignores the return value of InsertUpdateParameters and reports the
            ' ID it was given. Callers therefore get the same ID back whether or not a row
            ' matched.
            CreateServerIPX = myServerID
        End If
    End Function

    ''' <summary>
    ''' Inserts one exam-attempt row into tbExamTest and returns the value InsertUpdateParameters
    ''' reports for it. Seven parameters are supplied: the caller's client ID, answer file name,
    ''' person name, start time and full mark, plus the client call name and end time taken from
    ''' dbFileName.
    ''' </summary>
    Public Function TestID_CreateExamTest(ByVal mydbP As wellaLin.clssqlAccess, ByVal myClientID As Long,
                                          ByVal myexamAnsName As String, ByVal myPersonTestName As String,
                                          ByVal myFullGradeValue As Integer, ByVal starttestDate As String) As Long
        Dim SQL As String
        Dim myTable As New DataTable
        myTable.Columns.Add(0, Type.GetType("System.String"))
        myTable.Columns.Add(1, Type.GetType("System.String"))
        myTable.Columns.Add(2, Type.GetType("System.UInt32"))
        myTable.Columns.Add(3, Type.GetType("System.UInt32"))
        Dim myRow As DataRow
        myRow = myTable.NewRow()
        ' Numeric parameters get size 0. Sizes are given only for Char fields: 20 for file and
        ' call names and 25 for PersonTestName.
        myRow(0) = "ClientID" : myRow(1) = myClientID : myRow(2) = OleDb.OleDbType.BigInt : myRow(3) = 0
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        ' ansFileName is bound as a Char field of size 20, the same width used for the call name
        ' on the next row.
        myRow(0) = "ansFileName" : myRow(1) = myexamAnsName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "ClientCallName" : myRow(1) = dbFileName.moccClientCallName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "PersonTestName" : myRow(1) = myPersonTestName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 25
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        ' The start time arrives as a string and is bound as a Date parameter. Its text must
        ' therefore be one the provider can convert to a date, or the insert fails.
        myRow(0) = "starttestDate" : myRow(1) = starttestDate : myRow(2) = OleDb.OleDbType.Date : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        ' The end time is formatted with a year, a month without a leading zero, a two-digit day
        ' and a 24-hour time, then bound as a Date parameter like the start time.
        myRow(0) = "EndTestDate" : myRow(1) = Format(dbFileName.moccEndTestDate, "yyyy/M/dd HH:mm:ss") : myRow(2) = OleDb.OleDbType.Date : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "FullGradeValue" : myRow(1) = myFullGradeValue : myRow(2) = OleDb.OleDbType.Integer : myRow(3) = 0
        myTable.Rows.Add(myRow)

        ' The column list and the seven ? marks must stay in the same order as the seven rows
        ' added above. Adding a field means adding a row at the matching position.
        SQL = "Insert Into [tbExamTest]"
        SQL &= " (ClientID, ansFileName, ClientCallName, PersonTestName,starttestDate,endTestDate,FullGradeValue)"
        SQL &= " Values(?,?,?, ?,?,?,?)"
        TestID_CreateExamTest = mydbP.InsertUpdateParameters(SQL, myTable, True)
    End Function
    ''' <summary>
    ''' Stores a grade for an existing test row and rewrites its start time. Only StartTestDate is
    ''' bound as a parameter, so the table holds a single row for the single ? mark.
    ''' </summary>
    Public Sub UpdateExamGetGradeValue(ByVal mydbP As wellaLin.clssqlAccess, ByVal myTestID As Long,
                                       ByVal getGradeValue As Long, ByVal starttestDate As String)
        Dim SQL As String
        Dim myTable As New DataTable
        myTable.Columns.Add(0, Type.GetType("System.String"))
        myTable.Columns.Add(1, Type.GetType("System.String"))
        myTable.Columns.Add(2, Type.GetType("System.UInt32"))
        myTable.Columns.Add(3, Type.GetType("System.UInt32"))
        Dim myRow As DataRow
        myRow = myTable.NewRow()
        myRow(0) = "StartTestDate" : myRow(1) = starttestDate : myRow(2) = OleDb.OleDbType.Date : myRow(3) = 20
        myTable.Rows.Add(myRow)
        ' The grade and the test ID are Long values written straight into the SQL text; neither is
        ' part of the parameter table.
        SQL = "Update [tbExamTest] set getGradevalue=" & getGradeValue
        SQL &= " , StartTestDate=?"
        SQL &= " Where TestID=" & myTestID
        mydbP.InsertUpdateParameters(SQL, myTable, True)

    End Sub
    ''' <summary>
    ''' Appends one graded item to tbExamOfficeGrade for a test. Eight parameters are bound in the
    ''' order of the column list: the test ID; the client call name and answer file name read from
    ''' dbFileName; the exam item and grade item texts (sizes 200 and 150); two indexes; and the
    ''' Single grade value. Nothing is returned, and the outcome of the insert is not checked.
    ''' </summary>
    Public Sub SaveExamGrade(ByVal mydbP As wellaLin.clssqlAccess, ByVal myTestID As Long,
                             ByVal ExamItem As String, ByVal GradeItem As String,
                             ByVal NotesIndex As Integer, ByVal itemsIndex As Integer,
                             ByVal GradeValue As Single)
        Dim SQL As String
        Dim myTable As New DataTable
        myTable.Columns.Add(0, Type.GetType("System.String"))
        myTable.Columns.Add(1, Type.GetType("System.String"))
        myTable.Columns.Add(2, Type.GetType("System.UInt32"))
        myTable.Columns.Add(3, Type.GetType("System.UInt32"))
        Dim myRow As DataRow
        myRow = myTable.NewRow()
        ' TestID is bound as BigInt, matching the Long returned by TestID_CreateExamTest, so
        ' callers can pass that value straight in.
        myRow(0) = "TestID" : myRow(1) = myTestID : myRow(2) = OleDb.OleDbType.BigInt : myRow(3) = 0
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "ClientCallName" : myRow(1) = dbFileName.moccClientCallName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "ansFileName" : myRow(1) = dbFileName.moccAnsFileName : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 20
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "ExamItem" : myRow(1) = ExamItem : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 200
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "GradeItem" : myRow(1) = GradeItem : myRow(2) = OleDb.OleDbType.Char : myRow(3) = 150
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "NotesIndex" : myRow(1) = NotesIndex : myRow(2) = OleDb.OleDbType.Integer : myRow(3) = 0
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "itemsIndex" : myRow(1) = itemsIndex : myRow(2) = OleDb.OleDbType.Integer : myRow(3) = 0
        myTable.Rows.Add(myRow)
        myRow = myTable.NewRow()
        myRow(0) = "GradeValue" : myRow(1) = GradeValue : myRow(2) = OleDb.OleDbType.Single : myRow(3) = 0
        myTable.Rows.Add(myRow)

        ' Column names, row order and the eight ? marks must line up one to one, since the
        ' parameter table is matched by position.
        SQL = "Insert Into [tbExamOfficeGrade]"
        SQL &= " (TestID, ClientCallName, ansFileName, ExamItem, GradeItem,NotesIndex, itemsIndex, GradeValue)"
        SQL &= " Values(?,?,?,?,?,?,?,?)"
        mydbP.InsertUpdateParameters(SQL, myTable, True)

    End Sub
    ''' <summary>
    ''' Compares one property of two Word documents, chosen by articleID, and returns both readings
    ''' plus a match flag. cw's reading goes into Anstest and cw2's into Anstest2. AnsFlag is set at
    ''' the end by exact string equality, and AnsGrade is left at 0. wg supplies the paragraph,
    ''' table, row, column and search-text arguments, and PictrueFlag switches shape lookups to a
    ''' search by text. An article number with no Case leaves Anstest empty and Anstest2 at "t2",
    ''' which always gives a mismatch.
    ''' </summary>
    Public Function Judge_WordArticle(ByVal articleID As Long, ByVal cw As clsWordLib,
                                         ByVal cw2 As clsWordLib, ByVal wg As ownWordGrade, ByVal PictrueFlag As Boolean) As ownWordAns
        ' Any runtime error, such as a getter failing on a missing table, paragraph or shape,
        ' jumps to L1. L1 shows the article number and returns Nothing instead of a result.
        On Error GoTo L1
        Dim myStr As String
        Dim myStr2 As String
        Dim myStr3 As String
        Dim myStr4 As String
        Dim PartStart As Integer, PartEnd As Integer
        Dim ShapesLeftAns1 As String
        Dim ShapesLeftAns2 As String
        Dim ShapesTopAns1 As String
        Dim ShapesTopAns2 As String
        ' PartStart and PartEnd are the shape indexes used for cw and cw2 respectively. Both begin
        ' at wg.PartStart, so both documents are asked about the same index unless the picture
        ' lookup below replaces them.
        PartStart = wg.PartStart
        PartEnd = wg.PartStart
        myStr = ""
        myStr2 = ""
        myStr3 = ""
        myStr4 = ""
        ShapesTopAns1 = ""
        ShapesLeftAns1 = ""
        ShapesTopAns2 = ""
        ShapesLeftAns2 = ""
        ' "t2" in Anstest2 differs from the empty Anstest. A case that assigns neither field
        ' therefore ends with AnsFlag False.
        Judge_WordArticle.Anstest = ""
        Judge_WordArticle.Anstest2 = "t2"
        Judge_WordArticle.AnsFlag = False
        Judge_WordArticle.AnsGrade = 0
        ' With PictrueFlag set and a search text present, each document is searched on its own
        ' using findText and findText2. The same shape can therefore sit at different indexes in
        ' the two files: PartStart then indexes cw's shapes and PartEnd indexes cw2's.
        If PictrueFlag = True Then
            If Len(wg.findText) > 0 Then
                PartStart = cw.GetShapesPictureIndex_ShapesName(wg.findText, wg.findText2)
                PartEnd = cw2.GetShapesPictureIndex_ShapesName(wg.findText, wg.findText2)
            End If
        End If
        ' Most cases call the same getter on both documents with the same arguments. Combined
        ' cases join two or more readings in a fixed order, so a difference in any part makes the
        ' whole strings differ. Paragraph and table cases use wg.PartStart directly, while shape
        ' cases use the PartStart and PartEnd indexes set above.
        Select Case articleID
            Case 1
                Judge_WordArticle.Anstest = cw.getPagePaperSize
                Judge_WordArticle.Anstest2 = cw2.getPagePaperSize
            ' Margins and distances are joined without a separator, so "2.5cm" and "2cm" become
            ' "2.5cm2cm". A match needs both readings to agree exactly.
            Case 2
                myStr = cw.getPageTopMargin
                myStr2 = cw2.getPageTopMargin
                myStr3 = cw.getPageBottomMargin
                myStr4 = cw2.getPageBottomMargin
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 3
                myStr = cw.getPageLeftMargin
                myStr2 = cw2.getPageLeftMargin
                myStr3 = cw.getPageRightMargin
                myStr4 = cw2.getPageRightMargin
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 4
                myStr = cw.getPageHeaderDistance
                myStr2 = cw2.getPageHeaderDistance
                myStr3 = cw.getPageFooterDistance
                myStr4 = cw2.getPageFooterDistance
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            ' Articles 5 and 6 each compare one of the two distances that article 4 joins
            ' together.
            Case 5
                Judge_WordArticle.Anstest = cw.getPageHeaderDistance
                Judge_WordArticle.Anstest2 = cw2.getPageHeaderDistance
            Case 6
                Judge_WordArticle.Anstest = cw.getPageFooterDistance
                Judge_WordArticle.Anstest2 = cw2.getPageFooterDistance
            Case 7
                Judge_WordArticle.Anstest = cw.getPageOrientation
                Judge_WordArticle.Anstest2 = cw2.getPageOrientation
            Case 9
                ' Paragraph-range cases pass wg.PartStart and wg.PartEnd as the range and rely on
                ' the getter to produce one string for the whole range.
                Judge_WordArticle.Anstest = cw.getParagraphFormatFirstLineIndent(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatFirstLineIndent(wg.PartStart, wg.PartEnd)
            Case 10
                Judge_WordArticle.Anstest = cw.getParagraphFormatLeftIndent(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatLeftIndent(wg.PartStart, wg.PartEnd)
            Case 11
                Judge_WordArticle.Anstest = cw.getParagraphFormatRightIndent(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatRightIndent(wg.PartStart, wg.PartEnd)
            Case 12
                Judge_WordArticle.Anstest = cw.getParagraphsSpaceBefore(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsSpaceBefore(wg.PartStart, wg.PartEnd)
            Case 13
                ' Here cw2 is read before cw. The order of the reads does not affect the
                ' comparison.
                Judge_WordArticle.Anstest2 = cw2.getParagraphsSpaceAfter(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = cw.getParagraphsSpaceAfter(wg.PartStart, wg.PartEnd)
            Case 14
                Judge_WordArticle.Anstest = cw.getParagraphsLineSpacingRule(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsLineSpacingRule(wg.PartStart, wg.PartEnd)
            Case 16
                Judge_WordArticle.Anstest = cw.getParagraphsAlignment(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsAlignment(wg.PartStart, wg.PartEnd)
            Case 17
                Judge_WordArticle.Anstest = cw.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
            ' Font size of the paragraph range. The string each getter returns decides what counts
            ' as equal, because no numeric tolerance is applied.
            Case 18 ''文字大小
                Judge_WordArticle.Anstest = cw.getParagraphsFontSize(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontSize(wg.PartStart, wg.PartEnd)
            Case 19
                Judge_WordArticle.Anstest = cw.getParagraphsFontUnderline(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontUnderline(wg.PartStart, wg.PartEnd)
            Case 20
                Judge_WordArticle.Anstest = cw.getParagraphsFontcolor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontcolor(wg.PartStart, wg.PartEnd)
            Case 21
                Judge_WordArticle.Anstest = cw.getParagraphsFontShadingTexture(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontShadingTexture(wg.PartStart, wg.PartEnd)
            Case 22
                Judge_WordArticle.Anstest = cw.getParagraphsFontName(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontName(wg.PartStart, wg.PartEnd)
            Case 23
                Judge_WordArticle.Anstest = cw.getParagraphsFontItalic(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontItalic(wg.PartStart, wg.PartEnd)
            Case 24 ''東方字型
                Judge_WordArticle.Anstest = cw.getParagraphsFontNameFarEast(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontNameFarEast(wg.PartStart, wg.PartEnd)
            Case 25 ''英文字型
                Judge_WordArticle.Anstest = cw.getParagraphsFontNameAscii(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontNameAscii(wg.PartStart, wg.PartEnd)
            Case 26 ''特殊字元
                ' Special characters are judged in stages by a helper that returns the whole
                ' result. AnsFlag then compares the helper's two strings like any other case.
                Judge_WordArticle = JudgeGetParagraphsCharAscW(cw, cw2, wg.PartStart, wg.row1, wg.col1)
            Case 27
                ' Character spacing is read for paragraph wg.PartStart only; no range end is
                ' passed.
                Judge_WordArticle.Anstest = cw.getParagraphsFontSpacing(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontSpacing(wg.PartStart)
            ' Width and height are joined for each document. myStr3 and myStr4 start empty, so
            ' appending to them is the same as assigning. An empty reading from cw is replaced
            ' with a "no document" message.
            Case 31 ''頁面大小
                myStr = cw.getPageWidth
                myStr3 = myStr3 & cw.getPageHeight
                myStr2 = cw2.getPageWidth
                myStr4 = myStr4 & cw2.getPageHeight
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Len(Judge_WordArticle.Anstest) = 0 Then
                    Judge_WordArticle.Anstest = "沒有文件"
                ElseIf Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    ' When the sizes differ, and either a dimension is 2% or more away from cw2's
                    ' value or a value is not positive, Anstest is replaced by a labelled message
                    ' built from cw's two readings. The result stays a mismatch.
                    If checkPageWidthAndHeight(myStr, myStr3, myStr2, myStr4) = False Then
                        Judge_WordArticle.Anstest = "高" & myStr & "寬" & myStr3
                    End If
                End If
            ' A text box matches only when both its shape name and its text orientation agree.
            ' Otherwise Anstest becomes a fixed message.
            Case 32 ''文字方塊
                myStr = cw.getShapesName(PartStart)
                myStr2 = cw2.getShapesName(PartEnd)
                myStr3 = cw.getShapesTextFrameOrientation(PartStart) ''文字方向
                myStr4 = cw2.getShapesTextFrameOrientation(PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    Judge_WordArticle.Anstest = "文字方塊不符"
                End If
            ' Shape types are compared directly. A difference replaces Anstest with a fixed
            ' message, which is still a mismatch.
            Case 33 ''圖片類別
                Judge_WordArticle.Anstest = cw.GetShapesType(PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetShapesType(PartEnd)
                If Judge_WordArticle.Anstest2 <> Judge_WordArticle.Anstest Then
                    Judge_WordArticle.Anstest = "圖片類別不符"
                End If
            Case 37
                ' Section-column cases pass wg.PartStart as the section index in both documents.
                Judge_WordArticle.Anstest = cw.GetSectionTextColumnsAndLineBetween(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumnsAndLineBetween(wg.PartStart)
            Case 38
                Judge_WordArticle.Anstest = cw.GetSectionTextColumnsEvenlySpaced(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumnsEvenlySpaced(wg.PartStart)
            Case 39
                Judge_WordArticle.Anstest = cw.GetSectionTextColumnsWidth(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumnsWidth(wg.PartStart)
                ' Column widths within 5% of cw2's value count as equal, because Anstest is
                ' overwritten with Anstest2. For example, 7.3cm against 7.5cm gives 1 − 7.3/7.5 ≈
                ' 0.027, which passes.
                If checkDimensionTolerant(Judge_WordArticle.Anstest, Judge_WordArticle.Anstest2, 0.05) = True Then
                    Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                End If
            Case 40
                Judge_WordArticle.Anstest = cw.GetSectionTextColumnsSpacing(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumnsSpacing(wg.PartStart)
            Case 41
                Judge_WordArticle.Anstest = cw.GetSectionTextColumns(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumns(wg.PartStart)
            Case 42
                Judge_WordArticle.Anstest = cw.GetSectionTextColumnsLineBetween(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionTextColumnsLineBetween(wg.PartStart)
            Case 43 ''自動圖形類別
                Judge_WordArticle.Anstest = cw.getShapesAutoShapeType(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesAutoShapeType(PartEnd)
            ' Shape width and height must each lie within 2% of cw2's values. If they do, cw2's
            ' reading is copied over; otherwise a fixed message marks the mismatch. For example,
            ' 5cm against 5.2cm gives about 0.038 and fails. An empty reading from cw gets a "no
            ' picture" message.
            Case 44  ''長寬比例
                myStr = cw.getShapesWidth(PartStart)
                myStr2 = cw2.getShapesWidth(PartEnd)
                myStr3 = cw.getShapesHeight(PartStart)
                myStr4 = cw2.getShapesHeight(PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Len(Judge_WordArticle.Anstest) = 0 Then
                    Judge_WordArticle.Anstest = "無圖檔"
                ElseIf Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    If checkShapesWidthHeight(myStr, myStr3, myStr2, myStr4) = True Then
                        Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                    Else
                        Judge_WordArticle.Anstest = "圖比例不符"
                    End If
                End If
            Case 45 ''顏色
                Judge_WordArticle.Anstest = cw.getShapesFormatColorType(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesFormatColorType(PartEnd)
            Case 46 ''文繞圖模式
                Judge_WordArticle.Anstest = cw.getShapesWrapFormatType(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesWrapFormatType(PartEnd)
            ' Each side joins the relative horizontal anchor with the left offset, and the
            ' relative vertical anchor with the top offset. The left and top strings are also kept
            ' separately so they can be compared as numbers.
            Case 47 ''水平及垂直的
                ShapesLeftAns1 = cw.getShapesLeft(PartStart)
                ShapesLeftAns2 = cw2.getShapesLeft(PartEnd)
                ShapesTopAns1 = cw.getShapesTop(PartStart)
                ShapesTopAns2 = cw2.getShapesTop(PartEnd)

                myStr = cw.getShapesRelativeHorizontalPosition(PartStart) & ShapesLeftAns1
                myStr2 = cw2.getShapesRelativeHorizontalPosition(PartEnd) & ShapesLeftAns2
                myStr3 = cw.getShapesRelativeVerticalPosition(PartStart) & ShapesTopAns1
                myStr4 = cw2.getShapesRelativeVerticalPosition(PartEnd) & ShapesTopAns2
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Len(Judge_WordArticle.Anstest) = 0 Then
                    Judge_WordArticle.Anstest = "沒有圖檔"
                ElseIf checkShapesRelativeLeftTop(ShapesLeftAns1, ShapesTopAns1, ShapesLeftAns2, ShapesTopAns2) = True Then
                    Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                End If
            ' Same test as article 44, but the failure message labels cw's width and height. When
            ' PartStart is 0 or less nothing is read, and the "t2" default makes the case fail.
            Case 48 ''長寬比例16.5
                If PartStart > 0 Then
                    myStr = cw.getShapesWidth(PartStart)
                    myStr2 = cw2.getShapesWidth(PartEnd)
                    myStr3 = cw.getShapesHeight(PartStart)
                    myStr4 = cw2.getShapesHeight(PartEnd)
                    Judge_WordArticle.Anstest = myStr & myStr3
                    Judge_WordArticle.Anstest2 = myStr2 & myStr4
                    If Len(Judge_WordArticle.Anstest) = 0 Then
                        Judge_WordArticle.Anstest = "沒有圖檔"
                    ElseIf Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                        If checkShapesWidthHeight(myStr, myStr3, myStr2, myStr4) = True Then
                            Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                        Else
                            Judge_WordArticle.Anstest = "寬" & myStr & "高" & myStr3
                        End If
                    End If
                End If
            Case 50
                ' Text-box and text-effect cases read the shape at PartStart in cw and the shape
                ' at PartEnd in cw2.
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeText(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeText(PartEnd)
            Case 51
                Judge_WordArticle.Anstest = cw.getShapesTextFrameOrientation(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameOrientation(PartEnd)
            Case 52
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeFontName(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeFontName(PartEnd)
            Case 53
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeFontBold(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeFontBold(PartEnd)
            Case 54
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeFontColor(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeFontColor(PartEnd)
            Case 55
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeFontSize(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeFontSize(PartEnd)
            Case 56 ''文字方塊的排列方式
                Judge_WordArticle.Anstest = cw.getShapesTextFrameTextRangeAlignment(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextFrameTextRangeAlignment(PartEnd)
            Case 57 ''藝術師字體
                Judge_WordArticle.Anstest = cw.getShapesTextEffectFontName(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextEffectFontName(PartEnd)
            Case 58

                Judge_WordArticle.Anstest = cw.getShapesTextEffectFontsize(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextEffectFontsize(PartEnd)
            Case 59
                Judge_WordArticle.Anstest = cw.getShapesTextEffectFontbold(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextEffectFontbold(PartEnd)
            Case 60 ''顏色
                Judge_WordArticle.Anstest = cw.getShapesFillForeColor(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesFillForeColor(PartEnd)
            Case 61 ''亮度
                Judge_WordArticle.Anstest = cw.getShapesFormatBrightness(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesFormatBrightness(PartEnd)
            Case 62 ''對比
                Judge_WordArticle.Anstest = cw.getShapesFormatContrast(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesFormatContrast(PartEnd)
            Case 63 ''虛線
                Judge_WordArticle.Anstest = cw.getShapesLineDashStyle(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesLineDashStyle(PartEnd)
            Case 64 ''粗細
                Judge_WordArticle.Anstest = cw.getShapesLineWeight(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesLineWeight(PartEnd)
            Case 65 ''顏色
                Judge_WordArticle.Anstest = cw.getShapesLineForeColor(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesLineForeColor(PartEnd)
            Case 66 ''彩度
                Judge_WordArticle.Anstest = cw.getShapesLineStyle(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesLineStyle(PartEnd)
            Case 67  ''頁面的方向
                Judge_WordArticle.Anstest = cw.getContentOrientation
                Judge_WordArticle.Anstest2 = cw2.getContentOrientation
            ' Paper size and orientation are joined for each document.
            Case 68
                myStr = cw.getPagePaperSize
                myStr2 = cw2.getPagePaperSize
                myStr3 = cw.getPageOrientation
                myStr4 = cw2.getPageOrientation
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            ' The table index is checked only against cw's table count. When it is beyond that
            ' count, Anstest gets a "table does not exist" message and Anstest2 is cleared, which
            ' is a mismatch. A table missing only from cw2 is left to the getters and the error
            ' handler.
            Case 69
                If cw.getTableCount >= wg.PartStart Then
                    myStr = cw.getTableRowsCount(wg.PartStart).ToString
                    myStr2 = cw2.getTableRowsCount(wg.PartStart).ToString
                    myStr3 = cw.getTableColumnsCount(wg.PartStart).ToString
                    myStr4 = cw2.getTableColumnsCount(wg.PartStart).ToString
                    Judge_WordArticle.Anstest = "表單：" & myStr & "列" & myStr3 & "欄"
                    Judge_WordArticle.Anstest2 = "表單：" & myStr2 & "列" & myStr4 & "欄"
                Else
                    Judge_WordArticle.Anstest = "表單不存在"
                    Judge_WordArticle.Anstest2 = ""
                End If
            ' Horizontal table alignment is joined with vertical alignment, under the same
            ' table-count check as article 69.
            Case 70 ''左右及水平列中
                If cw.getTableCount >= wg.PartStart Then
                    myStr = cw.getTableAlignment(wg.PartStart)
                    myStr2 = cw2.getTableAlignment(wg.PartStart)
                    myStr3 = cw.getTableVerticalAlignment(wg.PartStart)
                    myStr4 = cw2.getTableVerticalAlignment(wg.PartStart)
                    Judge_WordArticle.Anstest = myStr & myStr3
                    Judge_WordArticle.Anstest2 = myStr2 & myStr4
                Else
                    Judge_WordArticle.Anstest = "表單不存在"
                    Judge_WordArticle.Anstest2 = ""
                End If
            Case 71
                ' Compares the text of every cell in table wg.PartStart through a helper.
                Judge_WordArticle = JudgeTableTextConvert(cw, cw2, wg.PartStart)
            Case 72
                Judge_WordArticle.Anstest = cw.getTableBordersLineStyleOutside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineStyleOutside(wg.PartStart)
            Case 73 ''表單內線
                Judge_WordArticle.Anstest = cw.getTableBordersLineStyleInside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineStyleInside(wg.PartStart)
            Case 74 ''對角線
                ' Each slant case reads the two diagonal borders by passing False and then True,
                ' and joins them in that order.
                myStr = cw.getTableBordersLineStyleSlant(wg.PartStart, False)
                myStr2 = cw2.getTableBordersLineStyleSlant(wg.PartStart, False)
                myStr3 = cw.getTableBordersLineStyleSlant(wg.PartStart, True)
                myStr4 = cw2.getTableBordersLineStyleSlant(wg.PartStart, True)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 75
                Judge_WordArticle.Anstest = cw.getTableBordersLineWidthOutSide(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineWidthOutSide(wg.PartStart)
            Case 76
                'table 內框粗細
                Judge_WordArticle.Anstest = cw.getTableBordersLineWidthInSide(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineWidthInSide(wg.PartStart)
            Case 77 ''對角線
                myStr = cw.getTableBordersLineWidthSlant(wg.PartStart, False)
                myStr2 = cw2.getTableBordersLineWidthSlant(wg.PartStart, False)
                myStr3 = cw.getTableBordersLineWidthSlant(wg.PartStart, True)
                myStr4 = cw2.getTableBordersLineWidthSlant(wg.PartStart, True)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 78
                'table 外框顏色
                Judge_WordArticle.Anstest = cw.getTableBordersColorOutside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersColorOutside(wg.PartStart)
            Case 79
                'table 內框顏色
                Judge_WordArticle.Anstest = cw.getTableBordersColorInside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersColorInside(wg.PartStart)
            Case 80 ''對角線
                myStr = cw.getTableBordersColorSlant(wg.PartStart, False)
                myStr2 = cw2.getTableBordersColorSlant(wg.PartStart, False)
                myStr3 = cw.getTableBordersColorSlant(wg.PartStart, True)
                myStr4 = cw2.getTableBordersColorSlant(wg.PartStart, True)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            ' Single-cell reads pass the table, row and column. The range cases that follow also
            ' pass wg.row2 and wg.col2 as the other corner.
            Case 81
                Judge_WordArticle.Anstest = cw.getTableCellText(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellText(wg.PartStart, wg.row1, wg.col1)
            Case 82
                Judge_WordArticle.Anstest = cw.getTableCellFontName(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellFontName(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 83
                Judge_WordArticle.Anstest = cw.getTableCellFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellFontBold(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 84
                Judge_WordArticle.Anstest = cw.getTableCellFontSize(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellFontSize(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 85
                Judge_WordArticle.Anstest = cw.getTableCellFontColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellFontColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 86 '底色
                Judge_WordArticle.Anstest = cw.getTableCellBackgroundPatternColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellBackgroundPatternColor(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 87
                Judge_WordArticle.Anstest = cw.getTableCellShadingTexture(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellShadingTexture(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 88
                Judge_WordArticle.Anstest = cw.getTableCellOrientation(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellOrientation(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 89 ' 寬度
                Judge_WordArticle.Anstest = cw.getTableCellWidth(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellWidth(wg.PartStart, wg.row1, wg.col1)
            Case 90 '高
                Judge_WordArticle.Anstest = cw.getTableCellHeight(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellHeight(wg.PartStart, wg.row1, wg.col1)
            Case 91
                ' Full style check of a table through a helper: the fonts, shading and borders of
                ' every cell.
                Judge_WordArticle = JudgeTableStyle(cw, cw2, wg.PartStart)
            Case 92
                ' Column widths from wg.col1 to wg.col2 of table wg.PartStart, compared as exact
                ' strings.
                Judge_WordArticle.Anstest = cw.getTableColumnsWidth(wg.PartStart, wg.col1, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableColumnsWidth(wg.PartStart, wg.col1, wg.col2)
            Case 93
                Judge_WordArticle.Anstest = cw.getTableRowsHeight(wg.PartStart, wg.row1)
                Judge_WordArticle.Anstest2 = cw2.getTableRowsHeight(wg.PartStart, wg.row1)
            Case 94
                ' Merge checks work from cell size and table dimensions in helpers rather than
                ' from a merge flag.
                Judge_WordArticle = JudgeTableCellsMerge(cw, cw2, wg.PartStart, wg.row1, wg.col1)
            Case 95
                myStr = cw.getTableCellAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myStr2 = cw2.getTableCellAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myStr3 = cw.getTableCellVerticalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                myStr4 = cw2.getTableCellVerticalAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest = "水平" & myStr & "垂直" & myStr3
                ' When both alignment getters return empty text, only the two labels remain. cw's
                ' string is then turned into a "no table" message while cw2's keeps the labels, so
                ' the case fails.
                If Judge_WordArticle.Anstest = "水平垂直" Then Judge_WordArticle.Anstest = "無表單"
                Judge_WordArticle.Anstest2 = "水平" & myStr2 & "垂直" & myStr4
            Case 96
                Judge_WordArticle = JudgeTableCellAddColumns(cw, cw2, wg.PartStart, wg.row1, wg.col1)
            Case 97
                Judge_WordArticle = JudgeTableCellsMergeText(cw, cw2, wg.PartStart, wg.row1, wg.col1)
            Case 101
                myStr = cw.GetMainMergeCount
                myStr2 = cw2.GetMainMergeCount
                myStr3 = cw.GetMainMergeMainDocumentType
                myStr4 = cw2.GetMainMergeMainDocumentType
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    Judge_WordArticle.Anstest = "合併列印不符"
                End If
            ' The merge-field code text for field wg.row1 is compared, with the text of paragraph
            ' wg.PartStart appended when that index is positive. Any difference becomes a fixed
            ' message.
            Case 102
                Judge_WordArticle.Anstest = cw.GetMainMergeFieldsCodeText(wg.row1)
                Judge_WordArticle.Anstest2 = cw2.GetMainMergeFieldsCodeText(wg.row1)
                If wg.PartStart > 0 Then
                    Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getParagraphsText(wg.PartStart)
                    Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getParagraphsText(wg.PartStart)
                End If
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    Judge_WordArticle.Anstest = "合併列印文字不符"
                End If
            Case 103
                ' Checks that cell widths agree over the block of rows wg.row1 to wg.row2 and
                ' columns wg.col1 to wg.col2.
                Judge_WordArticle = JudgeTableCellWidthArea(cw, cw2, wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 104
                Judge_WordArticle.Anstest = cw.getShapesLineBackColor(PartStart) ''線條顏色
                Judge_WordArticle.Anstest2 = cw2.getShapesLineBackColor(PartEnd)
            Case 105
                myStr = cw.getShapesLineBackColor(PartStart) ''線條顏色
                myStr2 = cw2.getShapesLineBackColor(PartEnd)
                myStr3 = cw.getShapesFillForeColor(PartStart) ''填滿顏色
                myStr4 = cw2.getShapesFillForeColor(PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    Judge_WordArticle.Anstest = "填滿:" & myStr & "線框" & myStr3
                End If
            ' Font size and bold of the text-box text are joined for each document.
            Case 106
                myStr = cw.getShapesTextFrameTextRangeFontSize(PartStart)
                myStr2 = cw2.getShapesTextFrameTextRangeFontSize(PartEnd)
                myStr3 = cw.getShapesTextFrameTextRangeFontBold(PartStart)
                myStr4 = cw2.getShapesTextFrameTextRangeFontBold(PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 107
                ' Articles 107 to 110 walk every paragraph of both documents one by one, through
                ' helpers that stop at the first difference.
                Judge_WordArticle = JudgeGraduallyParagraphsSpaceAfter(cw, cw2)
            Case 108
                Judge_WordArticle = JudgeGraduallyParagraphsSpaceBefore(cw, cw2)
            Case 109
                Judge_WordArticle = JudgeGraduallygetParagraphsAlignment(cw, cw2)
            Case 110
                Judge_WordArticle = JudgeParagraphsLineSpacingRule(cw, cw2)
            Case 111  '' 停滯
                ' Drop-cap position and the number of lines it drops are joined for paragraph
                ' wg.PartStart.
                Judge_WordArticle.Anstest = cw.GetParagraphsDropCapPosition(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsDropCapPosition(wg.PartStart)
                ' The number of dropped lines is appended after the position here. Article 115
                ' joins the same two readings in the opposite order, so their result strings are
                ' not interchangeable.
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.GetParagraphsDropCapLinesToDrop(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.GetParagraphsDropCapLinesToDrop(wg.PartStart)
            Case 112  '' 停滯
                Judge_WordArticle.Anstest = cw.GetParagraphsDropCapPosition(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsDropCapPosition(wg.PartStart)
            Case 113 ''停滯字型
                Judge_WordArticle.Anstest = cw.GetParagraphsDropCapFontName(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsDropCapFontName(wg.PartStart)
            Case 114 ''停滯
                Judge_WordArticle.Anstest = cw.GetParagraphsDropCapDistanceFromText(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsDropCapDistanceFromText(wg.PartStart)
            Case 115
                myStr = cw.GetParagraphsDropCapLinesToDrop(wg.PartStart)
                myStr2 = cw2.GetParagraphsDropCapLinesToDrop(wg.PartStart)
                myStr3 = cw.GetParagraphsDropCapPosition(wg.PartStart)
                myStr4 = cw2.GetParagraphsDropCapPosition(wg.PartStart)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 116
                ' Checks that findText was removed from cw and that findText2 is either present in
                ' both documents or absent from both.
                Judge_WordArticle = JudgeSelectionFindTextWord(cw, cw2, wg.findText, wg.findText2)
            Case 117
                ' Compares the color of the searched texts, with wg.PartStart passed through to
                ' the getter in both documents.
                Judge_WordArticle.Anstest = cw.GetContentFindAllColor(wg.findText, wg.findText2, wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetContentFindAllColor(wg.findText, wg.findText2, wg.PartStart)
            Case 118
                ' A p2 of 0 asks the helper to cover every paragraph from wg.PartStart onward,
                ' provided both documents have the same paragraph count.
                Judge_WordArticle = JudegeParapraphsCharBoldColor(cw, cw2, wg.PartStart, 0)
            Case 119
                Judge_WordArticle.Anstest = cw.GetContentFindAllFontBold(wg.findText, wg.findText2, wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetContentFindAllFontBold(wg.findText, wg.findText2, wg.PartStart)
            Case 120  ''其它不是問題
                Judge_WordArticle.Anstest = cw.GetParagraphsFindText(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindText(wg.PartStart, wg.findText2)
            Case 121 ''藝術師文字
                Judge_WordArticle.Anstest = cw.getShapesTextEffectText(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextEffectText(PartEnd)
            Case 122
                Judge_WordArticle.Anstest = cw.getShapesTextEffectPresetTextEffect(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesTextEffectPresetTextEffect(PartEnd)
                ' When cw's effect is not empty and either side reports "msoTextEffectMixed",
                ' cw2's value is copied over so the case matches.
                If Len(Judge_WordArticle.Anstest) > 0 And (Judge_WordArticle.Anstest = "msoTextEffectMixed" Or Judge_WordArticle.Anstest2 = "msoTextEffectMixed") Then
                    Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                End If
            Case 123
                Judge_WordArticle.Anstest = cw.getParagraphFormatTabStopsPosition(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatTabStopsPosition(wg.PartStart, wg.PartEnd)
            Case 124
                Judge_WordArticle.Anstest = cw.getParagraphFormatTabStopsAlignment(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatTabStopsAlignment(wg.PartStart, wg.PartEnd)
            Case 125
                Judge_WordArticle.Anstest = cw.getParagraphFormatTabStopsLeader(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatTabStopsLeader(wg.PartStart, wg.PartEnd)
            ' Paper size is placed in front of the joined top and bottom margins.
            Case 126
                myStr = cw.getPageTopMargin
                myStr2 = cw2.getPageTopMargin
                myStr3 = cw.getPageBottomMargin
                myStr4 = cw2.getPageBottomMargin
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                myStr = cw.getPagePaperSize
                myStr2 = cw2.getPagePaperSize
                Judge_WordArticle.Anstest = myStr & Judge_WordArticle.Anstest
                Judge_WordArticle.Anstest2 = myStr2 & Judge_WordArticle.Anstest2
            Case 127 ''文字相同項目不同
                myStr = cw.getParagraphsFontSize(wg.PartStart, wg.PartEnd)
                myStr2 = cw2.getParagraphsFontSize(wg.PartStart, wg.PartEnd)
                myStr3 = cw.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
                myStr4 = cw2.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3 & cw.getParagraphsFontUnderline(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = myStr2 & myStr4 & cw2.getParagraphsFontUnderline(wg.PartStart, wg.PartEnd)
            ' Articles 128 to 130 compare paragraph borders one index at a time, through helpers
            ' that return the first pair that differs.
            Case 128 ''段落的線條樣式
                Judge_WordArticle = JudgeParagraphsBordersLineStyle(cw, cw2, wg.PartStart)
            Case 129
                Judge_WordArticle = JudgeParagraphsBordersLineWidth(cw, cw2, wg.PartStart)
            Case 130
                Judge_WordArticle = JudgeParagraphsBordersColor(cw, cw2, wg.PartStart)
            Case 131
                Judge_WordArticle.Anstest = cw.getParagraphsShadingTexture(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsShadingTexture(wg.PartStart, wg.PartEnd)
            Case 132
                Judge_WordArticle.Anstest = cw.getParagraphsBordersShadow(wg.PartStart, wg.PartEnd)  ''陰影
                Judge_WordArticle.Anstest2 = cw2.getParagraphsBordersShadow(wg.PartStart, wg.PartEnd)
            Case 133 ''背景顏色
                Judge_WordArticle.Anstest = cw.getParagraphsShadingBackgroundPatternColor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsShadingBackgroundPatternColor(wg.PartStart, wg.PartEnd)
            Case 134 ''前景顏色
                Judge_WordArticle.Anstest = cw.getParagraphsShadingForegroundPatternColor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsShadingForegroundPatternColor(wg.PartStart, wg.PartEnd)
            Case 135
                myStr = cw.getParagraphsShadingTexture(wg.PartStart, wg.PartEnd)
                myStr2 = cw2.getParagraphsShadingTexture(wg.PartStart, wg.PartEnd)
                ' When the shading texture reads as the specific value tested here, the foreground
                ' color is left out for that document, so it cannot affect the result.
                If myStr = "清除" Then myStr3 = "" Else myStr3 = cw.getParagraphsShadingForegroundPatternColor(wg.PartStart, wg.PartEnd)
                If myStr2 = "清除" Then myStr4 = "" Else myStr4 = cw2.getParagraphsShadingForegroundPatternColor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3 & cw.getParagraphsShadingBackgroundPatternColor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = myStr2 & myStr4 & cw2.getParagraphsShadingBackgroundPatternColor(wg.PartStart, wg.PartEnd)
            Case 140
                ' The Far East font name is followed by the Latin font name, combining the two
                ' readings of articles 24 and 25.
                myStr = cw.getParagraphsFontNameFarEast(wg.PartStart, wg.PartEnd) ''東方的字型
                myStr2 = cw2.getParagraphsFontNameFarEast(wg.PartStart, wg.PartEnd)
                myStr3 = cw.getParagraphsFontNameAscii(wg.PartStart, wg.PartEnd) ''英文的字型
                myStr4 = cw2.getParagraphsFontNameAscii(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 141
                ' List type, list level number and picture bullet type are joined for the
                ' paragraph range.
                myStr = cw.getParagraphsListFormatListType(wg.PartStart, wg.PartEnd) ''項目編號
                myStr2 = cw2.getParagraphsListFormatListType(wg.PartStart, wg.PartEnd)
                myStr3 = cw.getParagraphsListFormatListLevelNumber(wg.PartStart, wg.PartEnd)
                myStr4 = cw2.getParagraphsListFormatListLevelNumber(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3 & cw.getParagraphsListFormatListPictureBulletType(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = myStr2 & myStr4 & cw2.getParagraphsListFormatListPictureBulletType(wg.PartStart, wg.PartEnd)
            Case 142
                ' wg.PartStart and wg.PartEnd are passed to the header/footer getter. Article 144
                ' below treats a PartEnd of 0 as a header and any other value as a footer.
                Judge_WordArticle.Anstest = cw.GetPageHeaderFooterText(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.GetPageHeaderFooterText(wg.PartStart, wg.PartEnd)
            Case 143
                myStr = cw.GetPageHeaderFooterFontName(wg.PartStart, wg.PartEnd)
                myStr2 = cw2.GetPageHeaderFooterFontName(wg.PartStart, wg.PartEnd)
                myStr3 = cw.GetPageHeaderFooterFontSize(wg.PartStart, wg.PartEnd)
                myStr4 = cw2.GetPageHeaderFooterFontSize(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
            Case 144
                Judge_WordArticle.Anstest = cw.GetPageHeaderFooterAlignment(wg.PartStart, wg.PartEnd)
                If Len(cw.GetPageHeaderFooterText(wg.PartStart, wg.PartEnd)) = 0 Then
                    ' When cw has no header or footer text, Anstest becomes a message that names a
                    ' header when wg.PartEnd is 0 and a footer otherwise. cw2's alignment is read
                    ' either way.
                    Judge_WordArticle.Anstest = "沒有頁" & IIf(wg.PartEnd = 0, "首", "尾") & "文字"
                End If
                Judge_WordArticle.Anstest2 = cw2.GetPageHeaderFooterAlignment(wg.PartStart, wg.PartEnd)
            Case 145
                ' Same readings as article 47, but checked with checkShapesWidthHeight on the left
                ' and top offsets. Both offsets must be positive and each within 2% of cw2's value
                ' for the copy to happen; otherwise a fixed message marks the mismatch.
                ShapesLeftAns1 = cw.getShapesLeft(PartStart)
                ShapesLeftAns2 = cw2.getShapesLeft(PartEnd)
                ShapesTopAns1 = cw.getShapesTop(PartStart)
                ShapesTopAns2 = cw2.getShapesTop(PartEnd)
                myStr = cw.getShapesRelativeHorizontalPosition(PartStart) & ShapesLeftAns1
                myStr3 = cw.getShapesRelativeVerticalPosition(PartStart) & ShapesTopAns1
                myStr2 = cw2.getShapesRelativeHorizontalPosition(PartEnd) & ShapesLeftAns2
                myStr4 = cw2.getShapesRelativeVerticalPosition(PartEnd) & ShapesTopAns2
                Judge_WordArticle.Anstest = myStr & myStr3
                Judge_WordArticle.Anstest2 = myStr2 & myStr4
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    If checkShapesWidthHeight(ShapesLeftAns1, ShapesTopAns1, ShapesLeftAns2, ShapesTopAns2) = True Then
                        Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                    Else
                        Judge_WordArticle.Anstest = "圖比例不符"
                    End If
                End If
            Case 146
                Judge_WordArticle.Anstest = cw.getParagraphsFontAnimation(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontAnimation(wg.PartStart)
            Case 148
                ' Underline style is followed by underline color for paragraph wg.PartStart.
                Judge_WordArticle.Anstest = cw.getParagraphsFontUnderline(wg.PartStart) ''底線的顏色
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontUnderline(wg.PartStart)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getParagraphsFontUnderlineColor(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getParagraphsFontUnderlineColor(wg.PartStart)
            Case 150
                Judge_WordArticle = JudegeParagraphsGraduallySingleTextFontName(cw, cw2, wg.PartStart)
            Case 151
                Judge_WordArticle = JudgeParagraphsBordersAll(cw, cw2, wg.PartStart)
            Case 152
                ' Page art border width and style are read for each document as a whole, with no
                ' index.
                Judge_WordArticle.Anstest = cw.getSectionsBordersArtWidth
                Judge_WordArticle.Anstest2 = cw2.getSectionsBordersArtWidth
            Case 153
                Judge_WordArticle.Anstest = cw.getSectionsBordersArtStyle
                Judge_WordArticle.Anstest2 = cw2.getSectionsBordersArtStyle
            Case 254
                Judge_WordArticle.Anstest = cw.getTableCellAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
                Judge_WordArticle.Anstest2 = cw2.getTableCellAlignment(wg.PartStart, wg.row1, wg.col1, wg.row2, wg.col2)
            Case 255
                Judge_WordArticle.Anstest = cw.GetTableRowsAlignment(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetTableRowsAlignment(wg.PartStart)
            Case 256
                ' Outer border style, width and color are appended in that order for each
                ' document.
                Judge_WordArticle.Anstest = cw.getTableBordersLineStyleOutside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineStyleOutside(wg.PartStart)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getTableBordersLineWidthOutSide(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getTableBordersLineWidthOutSide(wg.PartStart)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getTableBordersColorOutside(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getTableBordersColorOutside(wg.PartStart)
            Case 257
                Judge_WordArticle.Anstest = cw.getTableBordersLineStyleInside(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableBordersLineStyleInside(wg.PartStart)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getTableBordersLineWidthInSide(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getTableBordersLineWidthInSide(wg.PartStart)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getTableBordersColorInside(wg.PartStart)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getTableBordersColorInside(wg.PartStart)
            Case 258
                ' Header or footer text is followed by its alignment, so a match needs both to
                ' agree.
                Judge_WordArticle.Anstest = cw.GetPageHeaderFooterText(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.GetPageHeaderFooterText(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.GetPageHeaderFooterAlignment(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.GetPageHeaderFooterAlignment(wg.PartStart, wg.PartEnd)
            Case 259
                Judge_WordArticle.Anstest = cw.getParagraphsFontBordersLineStyle(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontBordersLineStyle(wg.PartStart, wg.PartEnd)
            Case 260
                Judge_WordArticle.Anstest = cw.getParagraphsFontBordersLineWidth(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontBordersLineWidth(wg.PartStart, wg.PartEnd)
            Case 261
                Judge_WordArticle.Anstest = cw.getParagraphsFontBordersLineColor(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontBordersLineColor(wg.PartStart, wg.PartEnd)
            Case 262
                Judge_WordArticle.Anstest = cw.getParagraphsFontBordersShadow(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontBordersShadow(wg.PartStart, wg.PartEnd)
            Case 263
                ' Compares all cell texts of table wg.PartStart, after first checking the row and
                ' column counts.
                Judge_WordArticle = JudgeTableCellText(cw, cw2, wg.PartStart)
            Case 264
                Judge_WordArticle.Anstest = cw.getParagraphsText(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsText(wg.PartStart, wg.PartEnd)
            Case 266
                Judge_WordArticle.Anstest = cw.GetSectionStart(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetSectionStart(wg.PartStart)
            Case 267
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontUnderLineColor(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontUnderLineColor(wg.PartStart, wg.findText2)
            Case 268
                Judge_WordArticle.Anstest = cw.GetPageHeaderFooterFontSize(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.GetPageHeaderFooterFontSize(wg.PartStart, wg.PartEnd)
            Case 269 ''字元的顏色
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontColor(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontColor(wg.PartStart, wg.findText2)
            Case 270 '' 粗斜體
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontItalicBold(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontItalicBold(wg.PartStart, wg.findText2)
            Case 271 '' 粗斜體及顏色
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontColorItalicBold(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontColorItalicBold(wg.PartStart, wg.findText2)
            Case 272
                Judge_WordArticle.Anstest = cw.GetParagraphsFindCharAscW(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindCharAscW(wg.PartStart, wg.row1, wg.col1)
            Case 273
                Judge_WordArticle.Anstest = cw.getParagraphsFontItalic(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontItalic(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getParagraphsFontBold(wg.PartStart, wg.PartEnd)
            Case 274
                ' Checks the character with code wg.col1 in paragraphs wg.PartStart to wg.PartEnd,
                ' with wg.row1 passed as the helper's Rindex.
                Judge_WordArticle = JudgeParagraphFindFontCharAscW(cw, cw2, wg.PartStart, wg.PartEnd, wg.row1, wg.col1)
            Case 275
                ' Character check with attributes over the paragraph range, trying indexes from
                ' wg.row1 through wg.row2.
                Judge_WordArticle = JudgeParagraphFindFontCharAscWSizeItalicBoldColor(cw, cw2, wg.PartStart, wg.PartEnd, wg.row1, wg.row2, wg.col1)
            Case 276
                Judge_WordArticle.Anstest = cw.getShapesLeftAllocate(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesLeftAllocate(PartEnd)
            Case 277 '' 陰影
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontShading(wg.PartStart, wg.findText)
                ' The shading of both search texts is joined for each document, findText first.
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.GetParagraphsFindFontShading(wg.PartStart, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontShading(wg.PartStart, wg.findText)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.GetParagraphsFindFontShading(wg.PartStart, wg.findText2)
            Case 278
                Judge_WordArticle.Anstest = cw.getTableColumnsPreferredWidthType(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getTableColumnsPreferredWidthType(wg.PartStart)
            Case 279
                ' Unlike article 93, which reads one row, this reads rows from wg.row1 to wg.row2.
                Judge_WordArticle.Anstest = cw.getTableRowsHeight(wg.PartStart, wg.row1, wg.row2)
                Judge_WordArticle.Anstest2 = cw2.getTableRowsHeight(wg.PartStart, wg.row1, wg.row2)
            Case 280
                Judge_WordArticle.Anstest = cw.GetMainMergeFieldsCodeText(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.GetMainMergeFieldsCodeText(wg.PartStart, wg.PartEnd)
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    ' Field codes that differ only by a "\* MERGEFORMAT" switch after NEXT are
                    ' treated as equal, by copying cw2's text over.
                    If CheckNextMergeFormat(Judge_WordArticle.Anstest, Judge_WordArticle.Anstest2) = True Then
                        Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2
                    End If
                End If
            Case 281 '總頁數
                ' Total page count of each document, compared as text.
                Judge_WordArticle.Anstest = cw.GetDocumentTotalPage()
                Judge_WordArticle.Anstest2 = cw2.GetDocumentTotalPage()
            Case 282
                Judge_WordArticle.Anstest = cw.GetParagraphsFindFontColorPosition(wg.PartStart, wg.findText2) ''停滯外語類
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindFontColorPosition(wg.PartStart, wg.findText2)
            Case 283
                Judge_WordArticle.Anstest = cw.getShapesWidth(PartStart)
                Judge_WordArticle.Anstest2 = cw2.getShapesWidth(PartEnd)
            Case 284
                Judge_WordArticle.Anstest = cw.GetParagraphsFindAllFontProperty(wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindAllFontProperty(wg.findText2)
            Case 285
                ' Bottom border style across row wg.row1 of table wg.PartStart.
                Judge_WordArticle.Anstest = cw.getTableCellBordersBottomLineStyleAll(wg.PartStart, wg.row1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellBordersBottomLineStyleAll(wg.PartStart, wg.row1)
            Case 286
                Judge_WordArticle.Anstest = cw.getTableCellBordersSlantLineStyleAll(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellBordersSlantLineStyleAll(wg.PartStart, wg.row1, wg.col1)
            Case 287
                Judge_WordArticle.Anstest = cw.getTableCellAlignmentOneException(wg.PartStart, wg.row1, wg.col1)
                Judge_WordArticle.Anstest2 = cw2.getTableCellAlignmentOneException(wg.PartStart, wg.row1, wg.col1)
            Case 288
                ' All four page margins are joined in the order top, bottom, left, right.
                Judge_WordArticle.Anstest = cw.getPageTopMargin
                Judge_WordArticle.Anstest2 = cw2.getPageTopMargin
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageBottomMargin
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageBottomMargin
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageLeftMargin
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageLeftMargin
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageRightMargin
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageRightMargin
            Case 289

                ' For each piece of findText2, split on the separator given in findText, compares
                ' size, color, italic and bold in paragraphs wg.PartStart to wg.PartEnd.
                Judge_WordArticle = JudgePapragraphFindTextArray(cw, cw2, wg.PartStart, wg.PartEnd, wg.findText, wg.findText2)
            Case 290
                Judge_WordArticle.Anstest = cw.getParagraphFormatTabStopsPosition(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = cw2.getParagraphFormatTabStopsPosition(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getParagraphFormatTabStopsAlignment(wg.PartStart, wg.PartEnd)
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getParagraphFormatTabStopsAlignment(wg.PartStart, wg.PartEnd)
            Case 291 '出現字數
                ' Counts occurrences of the search texts over the paragraph range in each
                ' document.
                Judge_WordArticle.Anstest = cw.GetParagraphsFindTextMuiltCount(wg.PartStart, wg.PartEnd, wg.findText, wg.findText2)
                Judge_WordArticle.Anstest2 = cw2.GetParagraphsFindTextMuiltCount(wg.PartStart, wg.PartEnd, wg.findText, wg.findText2)
            Case 292
                ' Compares the list type and list string of each paragraph in the range.
                Judge_WordArticle = JudgeParagraphsListFormatListTypeAndString(cw, cw2, wg.PartStart, wg.PartEnd)
            Case 293
                Judge_WordArticle = JudgePapragraphFindTextArrayGroundPatternColor(cw, cw2, wg.PartStart, wg.PartEnd, wg.findText, wg.findText2)
            ' Paper size, header distance and footer distance are joined in that order.
            Case 317 '頁面大小
                Judge_WordArticle.Anstest = cw.getPagePaperSize
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageHeaderDistance
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageFooterDistance
                Judge_WordArticle.Anstest2 = cw2.getPagePaperSize
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageHeaderDistance
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageFooterDistance
            Case 318
                Judge_WordArticle.Anstest = cw.GetPageSentence(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.GetPageSentence(wg.PartStart)
            Case 320
                ' Articles 320, 322 and 323 compare a table's border settings with the same
                ' settings in cw2. Each uses its own failure message.
                Judge_WordArticle = JudgeTableStyleSimple(cw, cw2, wg.PartStart)
            Case 321
                Judge_WordArticle = JudgeTableColumnsWidth(cw, cw2, wg.PartStart, wg.col1, wg.col2)
            Case 322
                Judge_WordArticle = JudgeTableStyleModern(cw, cw2, wg.PartStart)
            Case 323
                Judge_WordArticle = JudgeTableStyleSimple4(cw, cw2, wg.PartStart)
            Case 324
                ' Content orientation, paper size and page orientation are joined in that order.
                Judge_WordArticle.Anstest = cw.getContentOrientation
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPagePaperSize
                Judge_WordArticle.Anstest = Judge_WordArticle.Anstest & cw.getPageOrientation
                Judge_WordArticle.Anstest2 = cw2.getContentOrientation
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPagePaperSize
                Judge_WordArticle.Anstest2 = Judge_WordArticle.Anstest2 & cw2.getPageOrientation
            Case 325
                ' A font difference replaces Anstest with a message that embeds cw's font name.
                Judge_WordArticle.Anstest = cw.getParagraphsFontNameFarEast98(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontNameFarEast98(wg.PartStart)
                If Judge_WordArticle.Anstest <> Judge_WordArticle.Anstest2 Then
                    Judge_WordArticle.Anstest = "字型" & Judge_WordArticle.Anstest & "不符"
                End If
            Case 326
                Judge_WordArticle.Anstest = cw.getParagraphsFontSize98(wg.PartStart)
                Judge_WordArticle.Anstest2 = cw2.getParagraphsFontSize98(wg.PartStart)
        End Select
        ' The flag is exact string equality, so differences in case or spacing count. The strings
        ' a helper chose decide the outcome. IIf yields an Object that is converted back to
        ' Boolean.
        Judge_WordArticle.AnsFlag = IIf(Judge_WordArticle.Anstest = Judge_WordArticle.Anstest2, True, False)
        Exit Function
' Reached on any runtime error in the checks above. The message box blocks until it is dismissed,
' and the caller receives Nothing instead of a result.
L1:
        MsgBox("myArticleID" & articleID)
        Return Nothing
    End Function
    ''' <summary>
    ''' Compares the text of every cell of table t in both documents. The table must exist in cw,
    ''' and both tables must have the same non-zero row and column counts; otherwise Anstest gets a
    ''' message and Anstest2 is cleared. Cells are read column by column, top to bottom. The first
    ''' differing cell stops the scan with a "text does not match" message. When every cell agrees,
    ''' both strings stay empty and the caller sees a match.
    ''' </summary>
    Private Function JudgeTableTextConvert(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib, ByVal t As Integer) As ownWordAns
        On Error GoTo L1
        Dim myStr As String
        Dim myStr2 As String
        Dim myColumnsCount1 As Integer
        Dim myColumnsCount2 As Integer
        Dim myRowsCount1 As Integer
        Dim myRowsCount2 As Integer
        Dim FindCol As Integer = 1
        Dim FindRow As Integer
        myStr = ""
        myStr2 = ""
        JudgeTableTextConvert.Anstest = ""
        JudgeTableTextConvert.Anstest2 = ""
        ' Only cw's table count is checked. A table missing from cw2 shows up as a getter error,
        ' which jumps to L1.
        If cw.getTableCount >= t Then
            myColumnsCount1 = cw.getTableColumnsCount(t)
            myRowsCount1 = cw.getTableRowsCount(t)
            myColumnsCount2 = cw2.getTableColumnsCount(t)
            myRowsCount2 = cw2.getTableRowsCount(t)
            ' The zero checks stop an empty table from passing simply because there is nothing to
            ' compare.
            If myColumnsCount2 = myColumnsCount1 And myRowsCount1 = myRowsCount2 And myRowsCount2 > 0 And myColumnsCount2 > 0 Then
                ' FindCol starts at 1 from its declaration, and FindRow is reset to 1 at the start
                ' of each column.
                While FindCol <= myColumnsCount2
                    FindRow = 1
                    Do While FindRow <= myRowsCount1
                        myStr = cw.getTableCellText(t, FindRow, FindCol)
                        myStr2 = cw2.getTableCellText(t, FindRow, FindCol)
                        If myStr <> myStr2 Then
                            JudgeTableTextConvert.Anstest = "表單內文字不符"
                            JudgeTableTextConvert.Anstest2 = ""
                            ' Exit While inside the Do loop leaves the enclosing While directly,
                            ' which ends the whole scan.
                            Exit While
                        Else
                            FindRow = FindRow + 1
                        End If
                        ' When the cell matched, both result strings are still empty, so this test
                        ' passes and the next row is read.
                        If JudgeTableTextConvert.Anstest <> JudgeTableTextConvert.Anstest2 Then Exit While
                    Loop
                    ' myStr and myStr2 hold the last cell read. Equality here means the whole
                    ' column matched, so the scan moves to the next column.
                    If myStr <> myStr2 Then
                        Exit While
                    Else
                        FindCol = FindCol + 1
                    End If
                End While
            Else
                ' Counts that differ or are zero fail the check. Anstest2 is cleared so the two
                ' strings cannot match.
                JudgeTableTextConvert.Anstest = "表單欄位不符"
                JudgeTableTextConvert.Anstest2 = ""
            End If
            ' Every normal outcome of the table branch leaves through here, with the strings set
            ' above.
            Exit Function
        Else
            JudgeTableTextConvert.Anstest = "表單不存在"
            JudgeTableTextConvert.Anstest2 = ""
            Exit Function
        End If
        Exit Function
' An error leaves with whatever Anstest and Anstest2 held when the failing getter was called.
L1:
        Exit Function
    End Function
    ''' <summary>
    ''' Decides whether cell (row, col) of table t was merged the same way in both documents, by
    ''' comparing the cell's size and the table's dimensions. The default result is a "not merged"
    ''' message against an empty Anstest2, so the check fails unless every step passes. Width may
    ''' differ by up to 10% of cw2's value and height by up to 5%. Only when the sizes then agree
    ''' and the column and row counts match are both strings set to the same "merged" text.
    ''' </summary>
    Public Function JudgeTableCellsMerge(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal t As Integer, ByVal row As Long, ByVal col As Long) As ownWordAns
        Dim col1 As Long, col2 As Long, row1 As Long, row2 As Long
        '' This Article test whether Table Merge or not
        Dim myCellHeight As String
        Dim myCellWidth As String
        Dim myCellHeight2 As String
        Dim myCellWidth2 As String
        On Error GoTo L0
        JudgeTableCellsMerge.Anstest = "表單未合併"
        JudgeTableCellsMerge.Anstest2 = ""
        myCellHeight = ""
        myCellHeight2 = ""
        myCellWidth = ""
        myCellWidth2 = ""

        myCellHeight = cw.getTableCellHeight(t, row, col)
        myCellWidth = cw.getTableCellWidth(t, row, col)
        ' If cw returns neither a height nor a width, the cell is treated as absent and the
        ' failing default stands.
        If Len(myCellHeight) > 0 Or Len(myCellWidth) > 0 Then
            myCellHeight2 = cw2.getTableCellHeight(t, row, col)
            myCellWidth2 = cw2.getTableCellWidth(t, row, col)
            If Len(myCellWidth) > 0 And Len(myCellWidth2) > 0 Then
                If myCellWidth <> myCellWidth2 Then
                    ' Within tolerance, cw's width is replaced by cw2's so the exact comparison
                    ' below succeeds. For example, 3cm against 3.2cm gives 1 − 3/3.2 = 0.0625,
                    ' within 0.1.
                    If checkDimensionTolerant(myCellWidth, myCellWidth2, 0.1) = True Then
                        myCellWidth = myCellWidth2
                    End If
                End If
            End If
            If Len(myCellHeight) > 0 And Len(myCellHeight2) > 0 Then
                If myCellHeight <> myCellHeight2 Then
                    ' Height uses the tighter 5% tolerance, so 3cm against 3.2cm would fail here.
                    If checkDimensionTolerant(myCellHeight, myCellHeight2, 0.05) = True Then
                        myCellHeight = myCellHeight2
                    End If
                End If
            End If
            ' Both strings must now match exactly. If one side is empty and the other is not, the
            ' check fails.
            If myCellHeight = myCellHeight2 And myCellWidth = myCellWidth2 Then
                col1 = cw.getTableColumnsCount(t)
                col2 = cw2.getTableColumnsCount(t)
                If col1 = col2 Then
                    row1 = cw.getTableRowsCount(t)
                    row2 = cw2.getTableRowsCount(t)
                End If
                ' Row counts are read only when the column counts agree. Otherwise both stay 0,
                ' but the column test has already failed.
                If col1 = col2 And row1 = row2 Then
                    JudgeTableCellsMerge.Anstest = "表單儲存格已合併"
                    JudgeTableCellsMerge.Anstest2 = "表單儲存格已合併"
                End If
            End If
        End If
        Exit Function
' A getter error lands here and restores the failing default.
L0:
        JudgeTableCellsMerge.Anstest = "表單未合併"
        JudgeTableCellsMerge.Anstest2 = ""
    End Function

    ''' <summary>
    ''' Uses the same size and dimension checks as JudgeTableCellsMerge, but requires exact size
    ''' equality and also requires the cell's text to be identical in both documents. There is no
    ''' error handler, so a getter error passes up to the caller; from Judge_WordArticle it reaches
    ''' that function's L1 handler.
    ''' </summary>
    Public Function JudgeTableCellsMergeText(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal t As Integer, ByVal row As Long, ByVal col As Long) As ownWordAns
        Dim col1 As Long, col2 As Long, row1 As Long, row2 As Long
        '' This Article test whether Table Merge or not
        Dim myCellHeight As String
        Dim myCellWidth As String
        Dim myCellHeight2 As String
        Dim myCellWidth2 As String
        Dim MyString1 As String
        Dim MyString2 As String
        JudgeTableCellsMergeText.Anstest = "表單未合併"
        JudgeTableCellsMergeText.Anstest2 = ""
        myCellHeight = ""
        myCellHeight2 = ""
        myCellWidth = ""
        myCellWidth2 = ""

        myCellHeight = cw.getTableCellHeight(t, row, col)
        myCellWidth = cw.getTableCellWidth(t, row, col)
        ' If cw returns neither size for the cell, the failing default is kept.
        If Len(myCellHeight) > 0 Or Len(myCellWidth) > 0 Then
            myCellHeight2 = cw2.getTableCellHeight(t, row, col)
            myCellWidth2 = cw2.getTableCellWidth(t, row, col)
            If myCellHeight = myCellHeight2 And myCellHeight = myCellHeight2 And
                myCellWidth = myCellWidth2 And myCellWidth = myCellWidth2 Then
                col1 = cw.getTableColumnsCount(t)
                col2 = cw2.getTableColumnsCount(t)
                If col1 = col2 Then
                    row1 = cw.getTableRowsCount(t)
                    row2 = cw2.getTableRowsCount(t)
                End If
                If col1 = col2 And row1 = row2 Then
                    MyString1 = cw.getTableCellText(t, row, col)
                    MyString2 = cw2.getTableCellText(t, row, col)
                    ' Only identical text turns the result into matching "merged" strings.
                    If MyString1 = MyString2 Then
                        JudgeTableCellsMergeText.Anstest = "表單儲存格已合併"
                        JudgeTableCellsMergeText.Anstest2 = "表單儲存格已合併"
                    End If
                End If
            End If
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Checks a cell in a column that should have been added. The table must exist in cw, col must
    ''' not exceed cw's column count, and both documents must have the same number of columns. The
    ''' cell widths are compared first; if they differ, they are returned as the failing pair.
    ''' Otherwise the cell texts are returned, so the final result rests on the text.
    ''' </summary>
    Public Function JudgeTableCellAddColumns(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal t As Integer, ByVal row As Integer, ByVal col As Integer) As ownWordAns
        Dim myColumns As Long
        Dim myColumns2 As Long
        On Error GoTo L0
        ' A table index beyond cw's count gives a "no table" message against an empty Anstest2.
        If t > cw.getTableCount Then
            JudgeTableCellAddColumns.Anstest = "無表單"
            JudgeTableCellAddColumns.Anstest2 = ""
            Exit Function
        End If
        myColumns = cw.getTableColumnsCount(t)
        myColumns2 = cw2.getTableColumnsCount(t)
        ' Either condition means the column was not added as expected.
        If col > myColumns Or myColumns <> myColumns2 Then
            JudgeTableCellAddColumns.Anstest = "欄位無增加"
            JudgeTableCellAddColumns.Anstest2 = ""
            Exit Function
        End If
        'check width
        JudgeTableCellAddColumns.Anstest = cw.getTableCellWidth(t, row, col)
        JudgeTableCellAddColumns.Anstest2 = cw2.getTableCellWidth(t, row, col)
        ' Differing widths end the check, leaving the widths themselves in Anstest and Anstest2.
        If JudgeTableCellAddColumns.Anstest <> JudgeTableCellAddColumns.Anstest2 Then Exit Function
        'check text
        JudgeTableCellAddColumns.Anstest = cw.getTableCellText(t, row, col)
        ' This point is reached only with equal widths. The cell texts overwrite the widths and
        ' decide the outcome.
        JudgeTableCellAddColumns.Anstest2 = cw2.getTableCellText(t, row, col)
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Builds one string per document from the table's outer border style, width and color,
    ''' followed by its inner border style, width and color, with each group prefixed by a fixed
    ''' label. Equal strings are returned unchanged, which gives a match. Any difference replaces
    ''' them with a style-specific message and an empty Anstest2.
    ''' </summary>
    Public Function JudgeTableStyleSimple(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal t As Integer) As ownWordAns
        On Error GoTo L0
        If t > cw.getTableCount Then
            JudgeTableStyleSimple.Anstest = "無表單"
            JudgeTableStyleSimple.Anstest2 = ""
            Exit Function
        End If
        ' The labels sit in the same positions in both strings, so the strings are built the same
        ' way and differ only where a reading differs.
        JudgeTableStyleSimple.Anstest = "外框" & cw.getTableBordersLineStyleOutside(t)
        JudgeTableStyleSimple.Anstest = JudgeTableStyleSimple.Anstest & cw.getTableBordersLineWidthOutSide(t)
        JudgeTableStyleSimple.Anstest = JudgeTableStyleSimple.Anstest & cw.getTableBordersColorOutside(t)
        JudgeTableStyleSimple.Anstest = JudgeTableStyleSimple.Anstest & "內框" & cw.getTableBordersLineStyleInside(t)
        JudgeTableStyleSimple.Anstest = JudgeTableStyleSimple.Anstest & cw.getTableBordersLineWidthInSide(t)
        JudgeTableStyleSimple.Anstest = JudgeTableStyleSimple.Anstest & cw.getTableBordersColorInside(t)
        JudgeTableStyleSimple.Anstest2 = "外框" & cw2.getTableBordersLineStyleOutside(t)
        JudgeTableStyleSimple.Anstest2 = JudgeTableStyleSimple.Anstest2 & cw2.getTableBordersLineWidthOutSide(t)
        JudgeTableStyleSimple.Anstest2 = JudgeTableStyleSimple.Anstest2 & cw2.getTableBordersColorOutside(t)
        JudgeTableStyleSimple.Anstest2 = JudgeTableStyleSimple.Anstest2 & "內框" & cw2.getTableBordersLineStyleInside(t)
        JudgeTableStyleSimple.Anstest2 = JudgeTableStyleSimple.Anstest2 & cw2.getTableBordersLineWidthInSide(t)
        JudgeTableStyleSimple.Anstest2 = JudgeTableStyleSimple.Anstest2 & cw2.getTableBordersColorInside(t)
        ' The two composite strings are compared whole, so one differing border attribute is
        ' enough to fail.
        If JudgeTableStyleSimple.Anstest <> JudgeTableStyleSimple.Anstest2 Then
            JudgeTableStyleSimple.Anstest = "表格格式不是表格格線"
            JudgeTableStyleSimple.Anstest2 = ""
        End If
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Same layout as JudgeTableStyleSimple, except the outer border readings come from the Diff
    ''' variants of the getters while the inner ones use the ordinary getters. It has its own
    ''' failure message.
    ''' </summary>
    Public Function JudgeTableStyleSimple4(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                           ByVal t As Integer) As ownWordAns
        On Error GoTo L0
        If t > cw.getTableCount Then
            JudgeTableStyleSimple4.Anstest = "無表單"
            JudgeTableStyleSimple4.Anstest2 = ""
            Exit Function
        End If
        ' The outer group uses the Diff getters on both documents, so the comparison stays like
        ' for like.
        JudgeTableStyleSimple4.Anstest = "外框" & cw.getTableBordersLineStyleOutsideDiff(t)
        JudgeTableStyleSimple4.Anstest = JudgeTableStyleSimple4.Anstest & cw.getTableBordersLineWidthOutSideDiff(t)
        JudgeTableStyleSimple4.Anstest = JudgeTableStyleSimple4.Anstest & cw.getTableBordersColorOutsideDiff(t)
        JudgeTableStyleSimple4.Anstest = JudgeTableStyleSimple4.Anstest & "內框" & cw.getTableBordersLineStyleInside(t)
        JudgeTableStyleSimple4.Anstest = JudgeTableStyleSimple4.Anstest & cw.getTableBordersLineWidthInSide(t)
        JudgeTableStyleSimple4.Anstest = JudgeTableStyleSimple4.Anstest & cw.getTableBordersColorInside(t)
        JudgeTableStyleSimple4.Anstest2 = "外框" & cw2.getTableBordersLineStyleOutsideDiff(t)
        JudgeTableStyleSimple4.Anstest2 = JudgeTableStyleSimple4.Anstest2 & cw2.getTableBordersLineWidthOutSideDiff(t)
        JudgeTableStyleSimple4.Anstest2 = JudgeTableStyleSimple4.Anstest2 & cw2.getTableBordersColorOutsideDiff(t)
        JudgeTableStyleSimple4.Anstest2 = JudgeTableStyleSimple4.Anstest2 & "內框" & cw2.getTableBordersLineStyleInside(t)
        JudgeTableStyleSimple4.Anstest2 = JudgeTableStyleSimple4.Anstest2 & cw2.getTableBordersLineWidthInSide(t)
        JudgeTableStyleSimple4.Anstest2 = JudgeTableStyleSimple4.Anstest2 & cw2.getTableBordersColorInside(t)
        If JudgeTableStyleSimple4.Anstest <> JudgeTableStyleSimple4.Anstest2 Then
            JudgeTableStyleSimple4.Anstest = "表格格式不是表格格線4"
            JudgeTableStyleSimple4.Anstest2 = ""
        End If
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Reads and compares exactly as JudgeTableStyleSimple does; only the failure message differs,
    ''' so a caller can tell which style was expected.
    ''' </summary>
    Public Function JudgeTableStyleModern(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal t As Integer) As ownWordAns
        On Error GoTo L0
        If t > cw.getTableCount Then
            JudgeTableStyleModern.Anstest = "無表單"
            JudgeTableStyleModern.Anstest2 = ""
            Exit Function
        End If
        JudgeTableStyleModern.Anstest = "外框" & cw.getTableBordersLineStyleOutside(t)
        JudgeTableStyleModern.Anstest = JudgeTableStyleModern.Anstest & cw.getTableBordersLineWidthOutSide(t)
        JudgeTableStyleModern.Anstest = JudgeTableStyleModern.Anstest & cw.getTableBordersColorOutside(t)
        JudgeTableStyleModern.Anstest = JudgeTableStyleModern.Anstest & "內框" & cw.getTableBordersLineStyleInside(t)
        JudgeTableStyleModern.Anstest = JudgeTableStyleModern.Anstest & cw.getTableBordersLineWidthInSide(t)
        JudgeTableStyleModern.Anstest = JudgeTableStyleModern.Anstest & cw.getTableBordersColorInside(t)
        JudgeTableStyleModern.Anstest2 = "外框" & cw2.getTableBordersLineStyleOutside(t)
        JudgeTableStyleModern.Anstest2 = JudgeTableStyleModern.Anstest2 & cw2.getTableBordersLineWidthOutSide(t)
        JudgeTableStyleModern.Anstest2 = JudgeTableStyleModern.Anstest2 & cw2.getTableBordersColorOutside(t)
        JudgeTableStyleModern.Anstest2 = JudgeTableStyleModern.Anstest2 & "內框" & cw2.getTableBordersLineStyleInside(t)
        JudgeTableStyleModern.Anstest2 = JudgeTableStyleModern.Anstest2 & cw2.getTableBordersLineWidthInSide(t)
        JudgeTableStyleModern.Anstest2 = JudgeTableStyleModern.Anstest2 & cw2.getTableBordersColorInside(t)
        If JudgeTableStyleModern.Anstest <> JudgeTableStyleModern.Anstest2 Then
            JudgeTableStyleModern.Anstest = "表格格式不是表格現代"
            JudgeTableStyleModern.Anstest2 = ""
        End If
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Compares the widths of columns c1 through c2 of table t and builds the results into Anstest
    ''' and Anstest2. A width within the default 4% of cw2's value is replaced by cw2's, so that
    ''' column adds the same text to both strings. If c2 is less than c1, the loop does not run and
    ''' both strings stay unset.
    ''' </summary>
    Public Function JudgeTableColumnsWidth(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                           ByVal t As Integer, ByVal c1 As Long, ByVal c2 As Long) As ownWordAns
        Dim col As Long
        Dim t1 As String
        Dim t2 As String
        On Error GoTo L0
        If t > cw.getTableCount Then
            JudgeTableColumnsWidth.Anstest = "無表單"
            JudgeTableColumnsWidth.Anstest2 = ""
            Exit Function
        End If
        t1 = "" : t2 = ""
        ' Each column appends a labelled piece to both strings, so one differing column makes the
        ' whole result differ.
        For col = c1 To c2
            t1 = cw.getTableColumnsWidth(t, col)
            t2 = cw2.getTableColumnsWidth(t, col)
            If t1 <> t2 Then
                ' For example, 4.0cm against 4.1cm gives 1 − 4/4.1 ≈ 0.024, within 0.04, so the
                ' column counts as equal.
                If checkDimensionTolerant(t1, t2) = True Then t1 = t2
            End If
            JudgeTableColumnsWidth.Anstest = JudgeTableColumnsWidth.Anstest & "第" & t1 & "欄" & t1
            JudgeTableColumnsWidth.Anstest2 = JudgeTableColumnsWidth.Anstest2 & "第" & t2 & "欄" & t2
        Next
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Compares the full formatting of every cell of table t. Once the table exists and the row and
    ''' column counts are equal, cells are visited column by column. For each cell, font name, bold,
    ''' size, color, background color and shading texture are compared, followed by its borders. The
    ''' first difference returns an empty Anstest and a "style does not match" message in Anstest2.
    ''' If every check passes, both strings get the same "style matches" text.
    ''' </summary>
    Public Function JudgeTableStyle(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                       ByVal t As Integer) As ownWordAns
        On Error GoTo L0
        Dim row As Integer
        Dim col As Integer
        Dim col1 As Long
        Dim col2 As Long
        Dim row1 As Long
        Dim row2 As Long
        Dim BBind As Integer
        BBind = 4
        'check Table Style Table Font Name,Bold,Size,Color,shading.texture
        If t > cw.getTableCount Then
            JudgeTableStyle.Anstest = "無表單"
            JudgeTableStyle.Anstest2 = ""
            Exit Function
        End If
        ' A column count mismatch fails with a message and an empty Anstest2; the row count check
        ' below fails the same way.
        col1 = cw.getTableColumnsCount(t)
        col2 = cw2.getTableColumnsCount(t)
        If col1 <> col2 Then
            JudgeTableStyle.Anstest = "欄位不一致"
            JudgeTableStyle.Anstest2 = ""
            Exit Function
        End If
        row1 = cw.getTableRowsCount(t)
        row2 = cw2.getTableRowsCount(t)
        If row1 <> row2 Then
            JudgeTableStyle.Anstest = "列位不一致"
            JudgeTableStyle.Anstest2 = ""
            Exit Function
        End If

        For col = 1 To col1
            For row = 1 To row1
                JudgeTableStyle.Anstest = cw.getTableCellFontName(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellFontName(t, row, col)
                ' The failure form here puts an empty Anstest and the message in Anstest2, the
                ' reverse of the other helpers. The strings still differ, so AnsFlag is False.
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                JudgeTableStyle.Anstest = cw.getTableCellFontBold(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellFontBold(t, row, col)
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                JudgeTableStyle.Anstest = cw.getTableCellFontSize(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellFontSize(t, row, col)
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                JudgeTableStyle.Anstest = cw.getTableCellFontColor(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellFontColor(t, row, col)
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                JudgeTableStyle.Anstest = cw.getTableCellBackgroundPatternColor(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellBackgroundPatternColor(t, row, col)
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                JudgeTableStyle.Anstest = cw.getTableCellShadingTexture(t, row, col)
                JudgeTableStyle.Anstest2 = cw2.getTableCellShadingTexture(t, row, col)
                If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                    JudgeTableStyle.Anstest = ""
                    JudgeTableStyle.Anstest2 = "表單樣式不符"
                    Exit Function
                End If
                Dim i As Integer

                ' The number of border indexes checked depends on the cell: 2 + BBind gives 8 for
                ' the top-left cell, 4 for later cells in the first column and 2 for every other
                ' cell. The starting BBind of 4 is replaced on the first pass, because the first
                ' cell visited is (1, 1).
                If col = 1 And row = 1 Then
                    BBind = 6
                ElseIf col = 1 And row > 1 Then
                    BBind = 2
                ElseIf row > 1 Or col > 1 Then
                    BBind = 0
                End If
                ' Style, width and color are compared for each border index in turn. The index
                ' values are passed unchanged to the getters.
                For i = 1 To 2 + BBind
                    JudgeTableStyle.Anstest = cw.getTableCellBordersLineStyle(t, row, col, i)
                    JudgeTableStyle.Anstest2 = cw2.getTableCellBordersLineStyle(t, row, col, i)
                    If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                        JudgeTableStyle.Anstest = ""
                        JudgeTableStyle.Anstest2 = "表單樣式不符"
                        Exit Function
                    End If
                    JudgeTableStyle.Anstest = cw.getTableCellBordersLineWidth(t, row, col, i)
                    JudgeTableStyle.Anstest2 = cw2.getTableCellBordersLineWidth(t, row, col, i)
                    If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                        JudgeTableStyle.Anstest = ""
                        JudgeTableStyle.Anstest2 = "表單樣式不符"
                        Exit Function
                    End If
                    JudgeTableStyle.Anstest = cw.getTableCellBordersColor(t, row, col, i)
                    JudgeTableStyle.Anstest2 = cw2.getTableCellBordersColor(t, row, col, i)
                    If JudgeTableStyle.Anstest <> JudgeTableStyle.Anstest2 Then
                        JudgeTableStyle.Anstest = ""
                        JudgeTableStyle.Anstest2 = "表單樣式不符"
                        Exit Function
                    End If
                Next
            Next
        Next
        ' Reached only when every cell and every border agreed.
        JudgeTableStyle.Anstest = "樣式符合"
        JudgeTableStyle.Anstest2 = "樣式符合"
        Exit Function
L0:
        Exit Function
    End Function
    ''' <summary>
    ''' Checks that cell widths agree across the block of rows row to row2 and columns col to col2
    ''' of table t. Both tables must have the same non-zero row and column counts, or the check
    ''' fails at once. The first differing width stops both loops. On failure Anstest and Anstest2
    ''' hold two different fixed texts; on success both hold the same "columns and widths match"
    ''' text. There is no error handler.
    ''' </summary>
    Public Function JudgeTableCellWidthArea(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                           ByVal t As Integer, ByVal row As Integer, ByVal col As Integer,
                                           ByVal row2 As Integer, ByVal col2 As Integer) As ownWordAns
        '' Judge Table cell Area Text like Group row1(col1 to col2)
        Dim MyString1 As String
        Dim MyString2 As String
        Dim ColStr As String
        Dim ColStr2 As String
        MyString1 = ""
        MyString2 = ""
        ColStr = ""
        ColStr2 = ""
        Dim TestIF As Boolean
        Dim Ans1RowsCount As Long = 0
        Dim Ans1ColsCount As Long = 0
        Dim Ans2RowsCount As Long = 0
        Dim Ans2ColsCount As Long = 0
        Dim Rows As Integer = row
        Dim Cols As Integer = col
        TestIF = False
        Ans1RowsCount = cw.getTableRowsCount(t)
        Ans2RowsCount = cw2.getTableRowsCount(t)
        Ans1ColsCount = cw.getTableColumnsCount(t)
        Ans2ColsCount = cw2.getTableColumnsCount(t)
        ' If row2 is below row or col2 is below col, the loops do not run and the block passes.
        If Ans2RowsCount > 0 And Ans2ColsCount > 0 And Ans2RowsCount = Ans1RowsCount And Ans2ColsCount = Ans1ColsCount Then
            While Cols <= col2
                Rows = row
                While Rows <= row2
                    MyString1 = cw.getTableCellWidth(t, Rows, Cols)
                    MyString2 = cw2.getTableCellWidth(t, Rows, Cols)
                    ' Widths are compared as exact strings, with no tolerance.
                    TestIF = IIf(MyString1 <> MyString2, True, False)
                    If TestIF = True Then
                        Exit While
                    End If
                    Rows = Rows + 1
                End While
                If TestIF = True Then
                    Exit While
                End If
                Cols = Cols + 1
            End While
        Else
            TestIF = True
        End If
        ' TestIF is True either because of a count mismatch or because a width differed.
        If TestIF = True Then
            JudgeTableCellWidthArea.Anstest = "欄位或寬度不符合"
            JudgeTableCellWidthArea.Anstest2 = "樣式符合"
        Else
            JudgeTableCellWidthArea.Anstest = "欄位及寬度符合"
            JudgeTableCellWidthArea.Anstest2 = JudgeTableCellWidthArea.Anstest
        End If
    End Function
    ''' <summary>
    ''' Compares the text of every cell of table t, row by row. Row and column counts must be equal
    ''' and non-zero; otherwise a count message is returned against an empty Anstest2. The first
    ''' differing cell replaces Anstest with a message while Anstest2 keeps cw2's cell text, which
    ''' fails. When all cells agree, both strings get the same "checked OK" text.
    ''' </summary>
    Public Function JudgeTableCellText(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib, ByVal t As Integer) As ownWordAns
        Dim col1 As Long
        Dim col2 As Long
        Dim row1 As Long
        Dim row2 As Long
        Dim myRows As Integer
        Dim myColumns As Integer
        JudgeTableCellText.Anstest2 = ""
        row1 = cw.getTableRowsCount(t)
        row2 = cw2.getTableRowsCount(t)
        col1 = cw.getTableColumnsCount(t)
        col2 = cw2.getTableColumnsCount(t)
        ' A row count of 0 in cw fails as well, so a table with no rows cannot pass just because
        ' there is nothing to compare.
        If row1 <> row2 Or row1 = 0 Then
            JudgeTableCellText.Anstest = "列位數不符"
            Exit Function
        End If
        If col1 <> col2 Or col1 = 0 Then
            JudgeTableCellText.Anstest = "欄位數不符"
            Exit Function
        End If
        myRows = 1 : myColumns = 1
        ' Rows form the outer loop and columns the inner loop, so the first difference found is
        ' the one in the lowest row.
        While myRows <= row2
            myColumns = 1
            While myColumns <= col2
                JudgeTableCellText.Anstest = cw.getTableCellText(t, myRows, myColumns)
                JudgeTableCellText.Anstest2 = cw2.getTableCellText(t, myRows, myColumns)
                If JudgeTableCellText.Anstest <> JudgeTableCellText.Anstest2 Then
                    JudgeTableCellText.Anstest = "欄位檢查不一致"
                    Exit Function
                End If
                myColumns = myColumns + 1
            End While
            myRows = myRows + 1
        End While
        JudgeTableCellText.Anstest = "欄位檢查OK"
        JudgeTableCellText.Anstest2 = JudgeTableCellText.Anstest
    End Function
    ''' <summary>
    ''' Compares the space after every paragraph, one paragraph at a time. The default result is a
    ''' mismatch message against an empty Anstest2; it is kept when the paragraph counts differ or
    ''' when both documents have no paragraphs. Otherwise the loop stops at the first paragraph
    ''' whose readings differ and returns that pair. If all agree, the last paragraph's equal
    ''' readings are returned, which gives a match.
    ''' </summary>
    Private Function JudgeGraduallyParagraphsSpaceAfter(ByVal cw As clsWordLib,
                                                ByVal cw2 As clsWordLib) As ownWordAns
        Dim myInd As Integer = 1
        Dim myParaCount As Integer
        Dim myParaCount2 As Integer
        ' This failing default remains the result whenever the loop below never runs.
        JudgeGraduallyParagraphsSpaceAfter.Anstest = "與後段距離不符"
        JudgeGraduallyParagraphsSpaceAfter.Anstest2 = ""
        myParaCount = cw.getParagraphsCount
        myParaCount2 = cw2.getParagraphsCount
        ' Unequal paragraph counts leave the failing default untouched.
        If myParaCount = myParaCount2 Then
            While myInd <= myParaCount2
                JudgeGraduallyParagraphsSpaceAfter.Anstest = cw.getParagraphsSpaceAfter(myInd, myInd)
                JudgeGraduallyParagraphsSpaceAfter.Anstest2 = cw2.getParagraphsSpaceAfter(myInd, myInd)
                ' The differing pair itself is returned, so the caller sees which values
                ' disagreed.
                If JudgeGraduallyParagraphsSpaceAfter.Anstest <> JudgeGraduallyParagraphsSpaceAfter.Anstest2 Then
                    Exit While
                End If
                myInd = myInd + 1
            End While
        End If
    End Function
    ''' <summary>
    ''' Applies the same procedure as JudgeGraduallyParagraphsSpaceAfter to the space before each
    ''' paragraph, with its own default message.
    ''' </summary>
    Private Function JudgeGraduallyParagraphsSpaceBefore(ByVal cw As clsWordLib,
                                               ByVal cw2 As clsWordLib) As ownWordAns
        Dim myInd As Integer = 1
        Dim myParaCount As Integer
        Dim myParaCount2 As Integer
        JudgeGraduallyParagraphsSpaceBefore.Anstest = "與前段距離不符"
        JudgeGraduallyParagraphsSpaceBefore.Anstest2 = ""
        myParaCount = cw.getParagraphsCount
        myParaCount2 = cw2.getParagraphsCount
        If myParaCount = myParaCount2 Then
            While myInd <= myParaCount2
                JudgeGraduallyParagraphsSpaceBefore.Anstest = cw.getParagraphsSpaceBefore(myInd, myInd)
                JudgeGraduallyParagraphsSpaceBefore.Anstest2 = cw2.getParagraphsSpaceBefore(myInd, myInd)
                If JudgeGraduallyParagraphsSpaceBefore.Anstest <> JudgeGraduallyParagraphsSpaceBefore.Anstest2 Then
                    Exit While
                End If
                myInd = myInd + 1
            End While
        End If
    End Function
    ''' <summary>
    ''' Applies the same procedure as the two spacing helpers to paragraph alignment.
    ''' </summary>
    Private Function JudgeGraduallygetParagraphsAlignment(ByVal cw As clsWordLib,
                                              ByVal cw2 As clsWordLib) As ownWordAns
        Dim myInd As Integer = 1
        Dim myParaCount As Integer
        Dim myParaCount2 As Integer
        JudgeGraduallygetParagraphsAlignment.Anstest = "段落排列不符"
        JudgeGraduallygetParagraphsAlignment.Anstest2 = ""
        myParaCount = cw.getParagraphsCount
        myParaCount2 = cw2.getParagraphsCount
        If myParaCount = myParaCount2 Then
            While myInd <= myParaCount2
                JudgeGraduallygetParagraphsAlignment.Anstest = cw.getParagraphsAlignment(myInd, myInd)
                JudgeGraduallygetParagraphsAlignment.Anstest2 = cw2.getParagraphsAlignment(myInd, myInd)
                If JudgeGraduallygetParagraphsAlignment.Anstest <> JudgeGraduallygetParagraphsAlignment.Anstest2 Then
                    Exit While
                End If
                myInd = myInd + 1
            End While
        End If
    End Function
    ''' <summary>
    ''' Applies the same procedure to each paragraph's line spacing rule.
    ''' </summary>
    Private Function JudgeParagraphsLineSpacingRule(ByVal cw As clsWordLib,
                                                ByVal cw2 As clsWordLib) As ownWordAns
        Dim myInd As Integer = 1
        Dim myParaCount As Integer
        Dim myParaCount2 As Integer
        JudgeParagraphsLineSpacingRule.Anstest = "段落行距不符"
        JudgeParagraphsLineSpacingRule.Anstest2 = ""
        myParaCount = cw.getParagraphsCount
        myParaCount2 = cw2.getParagraphsCount
        If myParaCount = myParaCount2 Then
            While myInd <= myParaCount2
                JudgeParagraphsLineSpacingRule.Anstest = cw.getParagraphsLineSpacingRule(myInd, myInd)
                JudgeParagraphsLineSpacingRule.Anstest2 = cw2.getParagraphsLineSpacingRule(myInd, myInd)
                If JudgeParagraphsLineSpacingRule.Anstest <> JudgeParagraphsLineSpacingRule.Anstest2 Then
                    Exit While
                End If
                myInd = myInd + 1
            End While
        End If
    End Function
    ''' <summary>
    ''' Splits myMuiltText on mySign. For each piece, it compares the combined size, color, italic
    ''' and bold reading of that text in each paragraph from p1 to p2. The first difference sets
    ''' Anstest to a message quoting the piece and returns with Anstest2 empty. If every piece
    ''' agrees in every paragraph, both strings stay empty, which the caller counts as a match.
    ''' </summary>
    Public Function JudgePapragraphFindTextArray(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                          ByVal p1 As Integer, ByVal p2 As Integer,
                                          ByVal mySign As String, ByVal myMuiltText As String) As ownWordAns
        ' Judeg the Muilt Text  Compare ';' with similar text
        Dim swString() As String
        Dim myString As String
        Dim Ans1 As String
        Dim Ans2 As String
        Dim myInt As Integer
        JudgePapragraphFindTextArray.Anstest = ""
        JudgePapragraphFindTextArray.Anstest2 = ""
        ' Each piece is searched separately, so two pieces mean the paragraph range is scanned
        ' twice. An empty piece produced by two adjacent separators is searched as well.
        swString = myMuiltText.Split(mySign)
        myString = ""
        myInt = 1
        ' A p2 at or below p1 narrows the range to the single paragraph p1.
        If p2 <= p1 Then p2 = p1
        Ans1 = ""
        Ans2 = ""
        For Each myString In swString
            myInt = p1
            While myInt <= p2
                Ans1 = cw.GetParagraphsFindFontSizeColorItalicBold(myInt, myString)
                Ans2 = cw2.GetParagraphsFindFontSizeColorItalicBold(myInt, myString)
                ' And binds more tightly than Or, so this is true whenever the two readings
                ' differ. An empty reading on both sides counts as agreement.
                If Ans1 <> Ans2 Or Ans1 = "" And Ans2 <> "" Then
                    JudgePapragraphFindTextArray.Anstest = "比對『" & myString & "』不符"
                    Exit Function
                End If
                myInt = myInt + 1
            End While
        Next
        Exit Function
    End Function
    ''' <summary>
    ''' Same procedure as JudgePapragraphFindTextArray, but compares each piece's pattern colors
    ''' instead of its font attributes.
    ''' </summary>
    Public Function JudgePapragraphFindTextArrayGroundPatternColor(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                         ByVal p1 As Integer, ByVal p2 As Integer,
                                         ByVal mySign As String, ByVal myMuiltText As String) As ownWordAns
        ' check muilt stringword
        Dim swString() As String
        Dim myString As String
        Dim Ans1 As String
        Dim Ans2 As String
        Dim myInt As Integer
        JudgePapragraphFindTextArrayGroundPatternColor.Anstest = ""
        JudgePapragraphFindTextArrayGroundPatternColor.Anstest2 = ""
        swString = myMuiltText.Split(mySign)
        myString = ""
        myInt = 1
        If p2 <= p1 Then p2 = p1
        Ans1 = ""
        Ans2 = ""
        For Each myString In swString
            myInt = p1
            While myInt <= p2
                Ans1 = cw.GetParagraphsFindFontGroundPatternColor(myInt, myString)
                Ans2 = cw2.GetParagraphsFindFontGroundPatternColor(myInt, myString)
                ' Same failure test as the font-attribute version: any difference between the two
                ' readings quotes the piece in the message.
                If Ans1 <> Ans2 Or Ans1 = "" And Ans2 <> "" Then
                    JudgePapragraphFindTextArrayGroundPatternColor.Anstest = "比對『" & myString & "』不符"
                    Exit Function
                End If
                myInt = myInt + 1
            End While
        Next
        Exit Function
    End Function
    ''' <summary>
    ''' Checks paragraphs p1 through p2 for the character with code cTextCharW at index Rindex. A
    ''' paragraph fails if the readings differ or if cw's reading is empty; Anstest then gets a
    ''' message while Anstest2 stays empty. When every paragraph passes, or when p2 is below p1 so
    ''' nothing is checked, both strings stay empty and the result is a match.
    ''' </summary>
    Private Function JudgeParagraphFindFontCharAscW(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                          ByVal p1 As Integer, ByVal p2 As Integer, ByVal Rindex As Integer, ByVal cTextCharW As Long) As ownWordAns
        Dim Ans1 As String
        Dim Ans2 As String
        JudgeParagraphFindFontCharAscW.Anstest = ""
        JudgeParagraphFindFontCharAscW.Anstest2 = ""
        Dim myInt As Integer = p1
        Ans1 = ""
        Ans2 = ""
        While myInt <= p2
            Ans1 = cw.GetParagraphsFindCharAscW(myInt, Rindex, cTextCharW)
            Ans2 = cw2.GetParagraphsFindCharAscW(myInt, Rindex, cTextCharW)
            ' An empty reading from cw is treated as a failure, even when cw2's reading is empty
            ' too.
            If Ans1 <> Ans2 Or Ans1 = "" Then
                JudgeParagraphFindFontCharAscW.Anstest = "特殊字元不符"
                Exit While
            End If
            myInt = myInt + 1
        End While
    End Function
    ''' <summary>
    ''' Checks a special character across paragraphs p1 to p2 and indexes r1 to r2. It compares a
    ''' trimmed form of the character readings followed by their size, color, italic and bold. The
    ''' first difference sets a message and returns with an empty Anstest2; otherwise both strings
    ''' stay empty, which is a match.
    ''' </summary>
    Private Function JudgeParagraphFindFontCharAscWSizeItalicBoldColor(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                        ByVal p1 As Integer, ByVal p2 As Integer, ByVal r1 As Integer, ByVal r2 As Integer, ByVal cTextCharW As Long) As ownWordAns
        Dim Ans1 As String
        Dim Ans2 As String
        Dim myCount1 As Long
        Dim myCount2 As Long
        Dim myChCount As Long
        JudgeParagraphFindFontCharAscWSizeItalicBoldColor.Anstest = ""
        JudgeParagraphFindFontCharAscWSizeItalicBoldColor.Anstest2 = ""
        myCount1 = 0 : myCount2 = 0
        Dim myInt As Integer = p1
        Dim myInta As Integer
        ' An index of 0 is moved to 1, and an end index below the start is raised to it, so at
        ' least one index is checked in each paragraph.
        If r1 = 0 Then r1 = 1
        If r2 < r1 Then r2 = r1
        myInta = r1
        myChCount = 0
        While myInt <= p2
            myInta = r1
            While myInta <= r2
                Ans1 = cw.GetParagraphsFindCharAscW(myInt, myInta, cTextCharW)
                Ans2 = cw2.GetParagraphsFindCharAscW(myInt, myInta, cTextCharW)
                myCount1 = Len(Ans1)
                myCount2 = Len(Ans2)
                ' When cw2's reading is longer, it is cut to cw's length. For example, "abcd"
                ' against "abcdef" becomes "abcd" against "abcd".
                If myCount1 < myCount2 Then
                    myCount2 = myCount1
                    Ans2 = Left(Ans2, myCount1)
                End If
                ' If the readings still differ, both are cut to half of the shorter length. For
                ' example, "abcd" against "abxy" gives a half of 2, and both become "ab". With a
                ' half of 1 or less, no cut is made.
                myChCount = myCount2 \ 2
                If Ans1 <> Ans2 And myChCount > 1 Then
                    Ans1 = Left(Ans1, myChCount)
                    Ans2 = Left(Ans2, myChCount)
                End If
                ' The attribute readings are appended after the trimmed text, so the final
                ' comparison needs both the kept prefix and the formatting to agree.
                Ans1 = Ans1 & cw.GetParagraphsFindCharAscWSizeColorItalicBold(myInt, myInta, cTextCharW)
                Ans2 = Ans2 & cw2.GetParagraphsFindCharAscWSizeColorItalicBold(myInt, myInta, cTextCharW)
                If Ans1 <> Ans2 Then
                    JudgeParagraphFindFontCharAscWSizeItalicBoldColor.Anstest = "特殊字元不符"
                    Exit Function
                End If
                myInta = myInta + 1
            End While
            myInt = myInt + 1
        End While
    End Function
    ''' <summary>
    ''' Checks a correction by search. FindText must no longer be found in cw, and FindText2 must be
    ''' found in both documents or in neither. A remaining FindText, or FindText2 present in only
    ''' one document, gives a message with an empty Anstest2. Otherwise both strings stay empty,
    ''' which is a match. cw2 is not searched for FindText.
    ''' </summary>
    Public Function JudgeSelectionFindTextWord(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib, ByVal FindText As String, ByVal FindText2 As String) As ownWordAns
        '' 找一段文字，這個字純粹是找字，不是陰影或色彩
        Dim a As Boolean
        Dim b As Boolean
        JudgeSelectionFindTextWord.Anstest = ""
        JudgeSelectionFindTextWord.Anstest2 = ""
        ' If the old text is still present in cw, the check fails without looking at FindText2.
        a = cw.GetSelectionFindText(FindText)
        If a = True Then
            JudgeSelectionFindTextWord.Anstest = FindText & "字未被修正"
            Exit Function
        End If
        ' Only presence is compared, so FindText2 missing from both documents also passes.
        a = cw.GetSelectionFindText(FindText2)
        b = cw2.GetSelectionFindText(FindText2)
        If a <> b Then
            JudgeSelectionFindTextWord.Anstest = "找不到" & FindText2
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Checks a special character in paragraph p in four stages: the whole paragraph text, then the
    ''' character found by cIndex and TextchrW, then its font size, then its bold setting. Each
    ''' stage fails by replacing Anstest with a message while Anstest2 keeps cw2's reading. If all
    ''' stages agree, the bold readings are left in both strings, and they match.
    ''' </summary>
    Public Function JudgeGetParagraphsCharAscW(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                               ByVal p As Integer, ByVal cIndex As Integer, ByVal TextchrW As Long) As ownWordAns
        JudgeGetParagraphsCharAscW.Anstest = ""
        JudgeGetParagraphsCharAscW.Anstest2 = ""
        ' The whole paragraph text must match before any character is examined; otherwise a fixed
        ' message ends the check.
        JudgeGetParagraphsCharAscW.Anstest = cw.getParagraphsText(p)
        JudgeGetParagraphsCharAscW.Anstest2 = cw2.getParagraphsText(p)
        If JudgeGetParagraphsCharAscW.Anstest <> JudgeGetParagraphsCharAscW.Anstest2 Then
            JudgeGetParagraphsCharAscW.Anstest = "字元不符"
            Exit Function
        End If
        ' The character is located by cIndex and the code TextchrW, and the same arguments go to
        ' both documents.
        JudgeGetParagraphsCharAscW.Anstest = cw.GetParagraphsCharAscW(p, cIndex, TextchrW)
        JudgeGetParagraphsCharAscW.Anstest2 = cw2.GetParagraphsCharAscW(p, cIndex, TextchrW)
        If JudgeGetParagraphsCharAscW.Anstest <> JudgeGetParagraphsCharAscW.Anstest2 Then
            JudgeGetParagraphsCharAscW.Anstest = "字元不符"
            Exit Function
        End If
        JudgeGetParagraphsCharAscW.Anstest = cw.GetParagraphsCharAscWFontSize(p, cIndex, TextchrW)
        JudgeGetParagraphsCharAscW.Anstest2 = cw2.GetParagraphsCharAscWFontSize(p, cIndex, TextchrW)
        If JudgeGetParagraphsCharAscW.Anstest <> JudgeGetParagraphsCharAscW.Anstest2 Then
            JudgeGetParagraphsCharAscW.Anstest = "字元大小不符"
            Exit Function
        End If
        JudgeGetParagraphsCharAscW.Anstest = cw.GetParagraphsCharAscWFontBold(p, cIndex, TextchrW)
        JudgeGetParagraphsCharAscW.Anstest2 = cw2.GetParagraphsCharAscWFontBold(p, cIndex, TextchrW)
        If JudgeGetParagraphsCharAscW.Anstest <> JudgeGetParagraphsCharAscW.Anstest2 Then
            JudgeGetParagraphsCharAscW.Anstest = "字元粗細不符"
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Walks paragraphs p through p2, and within each paragraph walks characters from the first
    ''' onward. It requires equal paragraph text, equal characters and equal bold-and-color
    ''' readings. A p2 of 0 means every paragraph and requires both documents to have the same
    ''' paragraph count. A failure sets a message naming the paragraph and character, with an empty
    ''' Anstest2; success clears both strings, which is a match.
    ''' </summary>
    Public Function JudegeParapraphsCharBoldColor(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                  ByVal p As Integer, ByVal p2 As Integer) As ownWordAns
        ' check all Parapraphs Char Color and Bold
        Dim myColor As String
        Dim i As Integer
        Dim myCount As Integer
        Dim Ans1 As String
        Dim Ans2 As String
        Dim myAns As String
        Dim Ans3 As String
        Dim Ans4 As String
        Dim myPans As String
        myPans = ""
        JudegeParapraphsCharBoldColor.Anstest = ""
        JudegeParapraphsCharBoldColor.Anstest2 = ""
        ' With p2 = 0, the range end becomes cw2's paragraph count, after checking that cw has the
        ' same count.
        If p2 = 0 Then
            myCount = cw2.getParagraphsCount
            If myCount <> cw.getParagraphsCount Then
                JudegeParapraphsCharBoldColor.Anstest = "段落數不符無法判斷"
                Exit Function
            End If
            p2 = myCount
        End If
        ' The loop is built from labels: L2 tests the range and L1 handles one paragraph, then
        ' falls through to L2 after advancing p.
        GoTo L2
L1:
        Ans1 = cw.getParagraphsText(p)
        Ans2 = cw2.getParagraphsText(p)
        If Ans1 <> Ans2 Then
            JudegeParapraphsCharBoldColor.Anstest = "段落文字不合無法判斷"

            Exit Function
        End If
        i = 1
        ' The character count comes from cw2. Since the paragraph texts were just found equal, the
        ' same count applies to cw.
        myCount = cw2.getParagraphsCharactersCount(p)
        While i <= myCount
            Ans3 = cw.getParagraphsSingleText(p, i)
            Ans4 = cw2.getParagraphsSingleText(p, i)
            If Ans3 <> Ans4 Then
                JudegeParapraphsCharBoldColor.Anstest = p & "段" & i & "字文字不符"
                Exit Function
            End If
            myAns = cw.getParagraphsSingleTextBoldColor(p, i)
            myColor = cw2.getParagraphsSingleTextBoldColor(p, i)
            ' myPans keeps the reading of the paragraph's first character.
            If i = 1 Then myPans = myColor
            If myAns <> myColor Then
                JudegeParapraphsCharBoldColor.Anstest = p & "段" & i & "字顏色不符"
                Exit Function
            End If
            ' Scanning of a paragraph stops at the first character whose reading differs from the
            ' first character's, once that character has been found equal in both documents. The
            ' rest of that paragraph is not compared.
            If myPans <> myColor Then
                Exit While
            End If
            i = i + 1
        End While
        p = p + 1
L2:
        If p <= p2 Then
            GoTo L1
        End If
        ' Reached only after every paragraph passed, so both strings are set empty to give a
        ' match.
        JudegeParapraphsCharBoldColor.Anstest = ""
        JudegeParapraphsCharBoldColor.Anstest2 = ""
    End Function
    ''' <summary>
    ''' Compares the font name of every character in paragraph p. The paragraph texts must be equal
    ''' first; otherwise a message is returned with an empty Anstest2. The first character whose
    ''' font differs gives a message with its 1-based position and the character from cw. If none
    ''' differ, both strings get the same "fonts match" text.
    ''' </summary>
    Private Function JudegeParagraphsGraduallySingleTextFontName(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                       ByVal p As Integer) As ownWordAns
        Dim myString As String
        Dim myString2 As String
        Dim i As Integer = 1
        Dim myCount As Integer
        Dim Ans1 As String
        Dim Ans2 As String
        JudegeParagraphsGraduallySingleTextFontName.Anstest2 = ""
        Ans1 = cw.getParagraphsText(p)
        Ans2 = cw2.getParagraphsText(p)
        If Ans1 <> Ans2 Then
            JudegeParagraphsGraduallySingleTextFontName.Anstest = "段落文字不合無法判斷"
            Exit Function
        End If
        ' Counting characters from cw2 is enough, because the texts were just found equal.
        myCount = cw2.getParagraphsCharactersCount(p)
        While i <= myCount
            myString = cw.getParagraphsSingleTextFontName(p, i)
            myString2 = cw2.getParagraphsSingleTextFontName(p, i)
            If myString <> myString2 Then
                Ans2 = cw.getParagraphsSingleText(p, i)
                ' For example, a mismatch at the third character "X" gives a message that begins
                ' "3字<X>".
                JudegeParagraphsGraduallySingleTextFontName.Anstest = i & "字<" & Ans2 & ">字型不符"
                Exit Function
            End If
            i = i + 1
        End While
        JudegeParagraphsGraduallySingleTextFontName.Anstest = "段落文字字型符合"
        JudegeParagraphsGraduallySingleTextFontName.Anstest2 = "段落文字字型符合"
    End Function
    ''' <summary>
    ''' Walks paragraphs p to p2 and compares their texts; a p2 of 0 uses cw2's paragraph count as
    ''' the end. A differing paragraph puts a message in Anstest and leaves Anstest2 empty.
    ''' </summary>
    Private Function JudegeAllSingelTextFontBold(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                       ByVal p As Integer, ByVal p2 As Integer) As ownWordAns
        Dim Ans1 As String
        Dim Ans2 As String
        JudegeAllSingelTextFontBold.Anstest = ""
        JudegeAllSingelTextFontBold.Anstest2 = ""
        ' p2 = 0 stands for the whole document as counted in cw2. Unlike
        ' JudegeParapraphsCharBoldColor, cw's count is not compared with cw2's.
        If p2 = 0 Then
            p2 = cw2.getParagraphsCount
        End If
        GoTo L2
L1:
        Ans1 = cw.getParagraphsText(p)
        Ans2 = cw2.getParagraphsText(p)
        If Ans1 <> Ans2 Then
            JudegeAllSingelTextFontBold.Anstest = "段落文字不合無法判斷"
            Exit Function
        End If
L2:
        If p <= p2 Then
            GoTo L1
        End If
    End Function
    ''' <summary>
    ''' For each paragraph from p1 to p2, compares the list type followed by the list string. The
    ''' first difference sets a message and returns with an empty Anstest2. If all agree, both
    ''' strings stay empty, which is a match.
    ''' </summary>
    Private Function JudgeParagraphsListFormatListTypeAndString(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                       ByVal p1 As Integer, ByVal p2 As Integer) As ownWordAns
        Dim Ans1 As String
        Dim Ans2 As String
        JudgeParagraphsListFormatListTypeAndString.Anstest = ""
        JudgeParagraphsListFormatListTypeAndString.Anstest2 = ""
        Ans1 = ""
        Ans2 = ""
        Dim myP1 As Integer = p1
        ' A p2 that is not above p1 means only paragraph p1 is checked.
        If p2 <= p1 Then p2 = p1
        GoTo L2
L1:
        Ans1 = cw.getParagraphsListFormatListType(myP1)
        Ans1 = Ans1 & cw.getParagraphsListFormatListString(myP1)
        Ans2 = cw2.getParagraphsListFormatListType(myP1)
        Ans2 = Ans2 & cw2.getParagraphsListFormatListString(myP1)
        ' Type and list string are joined before comparing, so a change in either one fails the
        ' paragraph.
        If Ans1 <> Ans2 Then
            JudgeParagraphsListFormatListTypeAndString.Anstest = "項目編號不符"
            Exit Function
        End If
        myP1 = myP1 + 1
L2:
        ' Label-based loop: L2 tests the index and jumps back to L1 until myP1 passes p2.
        If myP1 <= p2 Then GoTo L1
    End Function
    ''' <summary>
    ''' Accepts two pairs of sizes as equal when each value of the first pair is close to the
    ''' matching value of the second pair. The strings have "cm" removed and are read with Val,
    ''' which takes the leading number and gives 0 for text that does not start with one. Any value
    ''' of 0 or below makes the check fail, and so does any runtime error.
    ''' </summary>
    Private Function checkShapesWidthHeight(ByVal myFirst As String, ByVal MySecond As String,
                                            ByVal myFirst2 As String, ByVal MySecond2 As String) As Boolean
        checkShapesWidthHeight = False
        Dim myIntFirst As Single
        Dim myIntFirst2 As Single
        Dim myIntSecond As Single
        Dim myIntSecond2 As Single
        On Error GoTo L1
        ' For example, "8.25cm" becomes "8.25" and then 8.25. A value such as "auto" becomes 0 and
        ' fails the positive test below.
        myIntFirst = Val(Replace(myFirst, "cm", ""))
        myIntFirst2 = Val(Replace(myFirst2, "cm", ""))
        myIntSecond = Val(Replace(MySecond, "cm", ""))
        myIntSecond2 = Val(Replace(MySecond2, "cm", ""))
        If myIntFirst > 0 And myIntFirst2 > 0 And myIntSecond > 0 And myIntSecond2 > 0 Then
            ' Each ratio is taken relative to the second file's value, and the limit is strict. For example, 8
            ' against 8.1 gives 0.012, which passes, while exactly 2% fails.
            If Math.Abs(1 - myIntFirst / myIntFirst2) < 0.02 And Math.Abs(1 - myIntSecond / myIntSecond2) < 0.02 Then
                checkShapesWidthHeight = True
            End If
        End If
        Exit Function
L1:
        checkShapesWidthHeight = False
    End Function
    ''' <summary>
    ''' Same computation as checkShapesWidthHeight, applied to page width and height. All four
    ''' values must be positive, and each must be strictly less than 2% away from its counterpart in
    ''' the second pair. For example, 21cm against 21.5cm gives 1 − 21/21.5 ≈ 0.023 and fails.
    ''' </summary>
    Private Function checkPageWidthAndHeight(ByVal myFirst As String, ByVal MySecond As String,
                                            ByVal myFirst2 As String, ByVal MySecond2 As String) As Boolean
        checkPageWidthAndHeight = False
        Dim myIntFirst As Single
        Dim myIntFirst2 As Single
        Dim myIntSecond As Single
        Dim myIntSecond2 As Single
        On Error GoTo L1
        myIntFirst = Val(Replace(myFirst, "cm", ""))
        myIntFirst2 = Val(Replace(myFirst2, "cm", ""))
        myIntSecond = Val(Replace(MySecond, "cm", ""))
        myIntSecond2 = Val(Replace(MySecond2, "cm", ""))
        If myIntFirst > 0 And myIntFirst2 > 0 And myIntSecond > 0 And myIntSecond2 > 0 Then
            If Math.Abs(1 - myIntFirst / myIntFirst2) < 0.02 And Math.Abs(1 - myIntSecond / myIntSecond2) < 0.02 Then
                checkPageWidthAndHeight = True
            End If
        End If
        Exit Function
L1:
        checkPageWidthAndHeight = False
    End Function
    ''' <summary>
    ''' Accepts two single sizes as equal when the first lies within myTolerant of the second,
    ''' measured relative to the second. The limit is inclusive and defaults to 0.04. Both values
    ''' must be positive after "cm" is stripped and Val is applied; an error returns False.
    ''' </summary>
    Private Function checkDimensionTolerant(ByVal myFirst As String, ByVal myFirst2 As String,
                                            Optional ByVal myTolerant As Single = 0.04) As Boolean
        checkDimensionTolerant = False
        Dim myIntFirst As Single
        Dim myIntFirst2 As Single
        On Error GoTo L1
        ' Only the literal text "cm" is removed, so a value in another unit keeps its suffix, and
        ' Val reads just the leading digits.
        myIntFirst = Val(Replace(myFirst, "cm", ""))
        myIntFirst2 = Val(Replace(myFirst2, "cm", ""))
        If myIntFirst > 0 And myIntFirst2 > 0 Then
            ' For example, 10cm against 10.4cm gives 1 − 10/10.4 ≈ 0.038, within 0.04, while 10cm
            ' against 9.5cm gives about 0.053 and fails. Because the ratio uses the second value,
            ' swapping the arguments can change the result.
            If Math.Abs(1 - myIntFirst / myIntFirst2) <= myTolerant Then
                checkDimensionTolerant = True
            End If
        End If
        Exit Function
L1:
        checkDimensionTolerant = False
    End Function
    ''' <summary>
    ''' Compares two positions after stripping "cm" and applying Val. It returns True when the tops
    ''' differ by 3 or less or when the lefts do, so only one coordinate needs to be close. There is
    ''' no positive-value check, so empty strings read as 0.
    ''' </summary>
    Private Function checkShapesRelativeLeftTop(ByVal myLeft As String, ByVal myTop As String,
                                            ByVal myLeft2 As String, ByVal myTop2 As String) As Boolean
        checkShapesRelativeLeftTop = False
        Dim myIntLeft As Single
        Dim myIntLeft2 As Single
        Dim myIntTop As Single
        Dim myIntTop2 As Single
        On Error GoTo L1
        myIntLeft = Val(Replace(myLeft, "cm", ""))
        myIntLeft2 = Val(Replace(myLeft2, "cm", ""))
        myIntTop = Val(Replace(myTop, "cm", ""))
        myIntTop2 = Val(Replace(myTop2, "cm", ""))
        ' For example, left 5 against 9 (a difference of 4) with top 2 against 4 (a difference of
        ' 2) passes, because the tops are close.
        If Math.Abs(myIntTop2 - myIntTop) <= 3 Or Math.Abs(myIntLeft2 - myIntLeft) <= 3 Then checkShapesRelativeLeftTop = True
        Exit Function
L1:
        checkShapesRelativeLeftTop = False
    End Function
    ''' <summary>
    ''' Decides whether two merge-field code texts differ only by a MERGEFORMAT switch after NEXT.
    ''' The longer text is taken as the one that may carry the switch; when the lengths are equal,
    ''' Ans1 is treated as the longer. Both are left-trimmed before comparing.
    ''' </summary>
    Private Function CheckNextMergeFormat(ByVal Ans1 As String, ByVal Ans2 As String) As Boolean
        CheckNextMergeFormat = False
        Dim myStr1 As String
        Dim myStr2 As String
        ' Choosing the longer text by length lets either argument carry the switch, so the caller
        ' does not need to know which document added it.
        If Len(Ans2) > Len(Ans1) Then
            myStr1 = LTrim(Ans1) : myStr2 = LTrim(Ans2)
        Else
            myStr1 = LTrim(Ans2) : myStr2 = LTrim(Ans1)
        End If
        ' For example, " NEXT  \* MERGEFORMAT" against "NEXT": after trimming, the longer text is
        ' "NEXT  \* MERGEFORMAT", and the replace turns it into "NEXT", which equals the shorter.
        ' The replacement needs exactly two spaces before the backslash.
        If Replace(myStr2, "NEXT  \* MERGEFORMAT", "NEXT") = myStr1 Then
            CheckNextMergeFormat = True
        End If
    End Function
    ''' <summary>
    ''' Compares paragraph p's border line style for border indexes 1 through 4. The loop stops at
    ''' the first index whose readings differ and returns that pair. If all four agree, the pair for
    ''' index 4 is returned, which matches. The index values are passed unchanged to the getters.
    ''' </summary>
    Public Function JudgeParagraphsBordersLineStyle(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                     ByVal p As Integer) As ownWordAns
        Dim myString As String = ""
        Dim myString2 As String = ""
        Dim i As Integer

        For i = 1 To 4
            myString = cw.getParagraphsBordersLineStyle(p, i)
            myString2 = cw2.getParagraphsBordersLineStyle(p, i)
            If myString <> myString2 Then
                Exit For
            End If
        Next
        ' After Exit For, myString and myString2 still hold the differing pair, which becomes the
        ' result.
        JudgeParagraphsBordersLineStyle.Anstest = myString
        JudgeParagraphsBordersLineStyle.Anstest2 = myString2
    End Function
    ''' <summary>
    ''' Applies the same procedure as JudgeParagraphsBordersLineStyle to the border line width.
    ''' </summary>
    Public Function JudgeParagraphsBordersLineWidth(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                     ByVal p As Integer) As ownWordAns
        Dim myString As String = ""
        Dim myString2 As String = ""
        Dim i As Integer
        For i = 1 To 4
            myString = cw.getParagraphsBordersLineWidth(p, i)
            myString2 = cw2.getParagraphsBordersLineWidth(p, i)
            If myString <> myString2 Then
                Exit For
            End If
        Next
        JudgeParagraphsBordersLineWidth.Anstest = myString
        JudgeParagraphsBordersLineWidth.Anstest2 = myString2
    End Function

    ''' <summary>
    ''' Applies the same procedure to the border color.
    ''' </summary>
    Public Function JudgeParagraphsBordersColor(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                     ByVal p As Integer) As ownWordAns
        Dim myString As String = ""
        Dim myString2 As String = ""
        Dim i As Integer
        For i = 1 To 4
            myString = cw.getParagraphsBordersColor(p, i)
            myString2 = cw2.getParagraphsBordersColor(p, i)
            If myString <> myString2 Then
                Exit For
            End If
        Next
        JudgeParagraphsBordersColor.Anstest = myString
        JudgeParagraphsBordersColor.Anstest2 = myString2
    End Function

    ''' <summary>
    ''' Runs three border scans, for style, width and color, one after another and joins their pairs
    ''' in that order. Each scan keeps either its first differing pair or the pair for index 4, so a
    ''' difference in any attribute normally carries through to the joined strings.
    ''' </summary>
    Public Function JudgeParagraphsBordersAll(ByVal cw As clsWordLib, ByVal cw2 As clsWordLib,
                                                ByVal p As Integer) As ownWordAns
        Dim myString As String = ""
        Dim myString2 As String = ""
        Dim myStringW As String = ""
        Dim myStringW2 As String = ""
        Dim i As Integer = 1
        For i = 1 To 4
            myString = cw.getParagraphsBordersLineStyle(p, i)
            myString2 = cw2.getParagraphsBordersLineStyle(p, i)
            If myString <> myString2 Then
                Exit For
            End If
        Next
        myStringW = ""
        myStringW2 = ""
        For i = 1 To 4
            myStringW = cw.getParagraphsBordersLineWidth(p, i)
            myStringW2 = cw2.getParagraphsBordersLineWidth(p, i)
            If myStringW <> myStringW2 Then
                Exit For
            End If
        Next
        Dim myStringC As String = ""
        Dim myStringC2 As String = ""
        For i = 1 To 4
            myStringC = cw.getParagraphsBordersColor(p, i)
            myStringC2 = cw2.getParagraphsBordersColor(p, i)
            If myStringC <> myStringC2 Then
                Exit For
            End If
        Next
        ' For example, pairs A/A, B/C and D/D give ABD and ACD, which differ, so AnsFlag is False.
        JudgeParagraphsBordersAll.Anstest = myString & myStringW & myStringC
        JudgeParagraphsBordersAll.Anstest2 = myString2 & myStringW2 & myStringC2
    End Function
End Module
