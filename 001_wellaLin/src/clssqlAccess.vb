' Opens a Jet OLE DB connection to an Access database file and runs SQL text over it. A
' constructor opens the connection kept in oConn, and every query method then builds its adapter
' or command on it, so a constructor must succeed before any other call. dbDataSet and dbDataTable
' fill fresh result objects, CommandExecute and the scalar functions run single statements, and
' InsertUpdateParameters binds typed values taken from a DataTable. The combo box loaders read
' through dbDataTable. FetchData swaps in its own connection, disposes it and leaves oConn set to
' Nothing.
Imports system.data.sqlclient


Public Class clssqlAccess
	Dim oConn As OleDb.OleDbConnection
	Dim oComm As OleDb.OleDbCommand
	Dim oData As OleDb.OleDbDataAdapter
	''' <summary>
	''' Replaced by each dbDataSet and FetchData call, so a DataSet returned earlier is not refilled
	''' by a later query.
	''' </summary>
	Dim resultSet As New Data.DataSet
	'專案內的Data 的子路徑
	Dim mypath As String = AppDomain.CurrentDomain.BaseDirectory

	''' <summary>
	''' BaseDirectory normally ends with a separator, so a base of C:\App\ gives
	''' C:\App\Data\dbExam.mdb. Open errors are not caught here and reach the caller.
	''' </summary>
	Sub New()
		'在沒有傳參數時的預設值，可用在沒有sql查詢的地方

		'設定dbExam.mdb是共用的資料庫

		Dim myDataFileName As String = mypath & "Data\dbExam.mdb"

		'設定顯示的資料庫提供者、資料來源
		Dim SqlString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & myDataFileName & ";"

		SqlString += " Persist Security Info=True"

		'啟動資料庫
		oConn = New OleDb.OleDbConnection(SqlString)
		oConn.Open()

	End Sub

	Sub New(ByVal mydbfile As String)
		' On failure the message box is shown and the error is passed on to the caller.
		On Error GoTo L0

		'設定顯示的資料庫提供者、資料來源
		Dim SqlString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & mydbfile & ";"

		SqlString += " Persist Security Info=True"

		'啟動資料庫
		oConn = New OleDb.OleDbConnection(SqlString)
		oConn.Open()

		Exit Sub
' Reached only on error, because Exit Sub ends the normal path; Err.GetException rethrows the
' captured exception.
L0:
		MsgBox(mydbfile & "Err:" + Err.Description & "SSS" & Err.Number)
		Throw Err.GetException()
	End Sub
	Sub New(ByVal mydbfile As String, ByVal Password As String)
		On Error GoTo L0

		'設定顯示的資料庫提供者、資料來源
		Dim SqlString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & mydbfile & ";"

		' The password is placed in single quotes inside the connection string.
		SqlString += " Jet OLEDB:Database Password='" & Password & "';"

		'啟動資料庫
		oConn = New OleDb.OleDbConnection(SqlString)
		oConn.Open()

		Exit Sub
L0:
		MsgBox(mydbfile & "Err:" + Err.Description & "SSS" & Err.Number)
		Throw Err.GetException()
	End Sub
	''' <summary>
	''' There is no error handler, so a failed Fill reaches the caller; the shared oData field is
	''' overwritten on each call.
	''' </summary>
	Function dbDataSet(ByVal oQuery As String) As Data.DataSet
		'執行查詢時回傳 DataSet

		oData = New OleDb.OleDbDataAdapter(oQuery, oConn)
		' Each call fills a new DataSet, so rows of an earlier query are not mixed in.
		resultSet = New Data.DataSet
		oData.Fill(resultSet)
		Return resultSet
	End Function
	Function dbDataTable(ByVal oQuery As String) As Data.DataTable
		'執行查詢時傳回 DataTable
		On Error GoTo L0
		' The normal path returns before L0, so the label only runs when Fill fails, and the error
		' is thrown on.
		Dim ot As New DataTable
		oData = New OleDb.OleDbDataAdapter(oQuery, oConn)
		oData.Fill(ot)
		Return ot
L0:
		Throw Err.GetException()
	End Function
	Sub CommandExecute(ByVal oQuery As String)
		'執行具有參數的sql指令，例如insert into
		Dim SecondExcute As Boolean = False
' The loop ends once SecondExcute is False: a success clears it, and a first failure sets it so
' the GoTo below builds a fresh command and runs the statement once more.
Again:

		Try
			Dim oDitm As New OleDb.OleDbCommand(oQuery, oConn)
			oDitm.CommandTimeout = 200
			oDitm.ExecuteNonQuery()
			SecondExcute = False
		Catch ex As Exception
			' The command is tried once more; a second failure shows the message and is passed on
			' to the caller.
			If SecondExcute = False Then
				If oComm IsNot Nothing Then oComm.CommandTimeout = 200
				SecondExcute = True
			Else
				SecondExcute = False
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, "錯誤訊息")
				Throw
			End If
		End Try


		If SecondExcute Then GoTo Again

	End Sub
	''' <summary>
	''' Each row of mytb gives column 0 the name, column 1 the value, column 2 the numeric OleDbType
	''' and column 3 the size used only for Char. OleDb binds parameters by position, so the row
	''' order must follow the order of the placeholders in oQuery. Rows whose type is not one of the
	''' eight listed get no parameter.
	''' </summary>
	Function InsertUpdateParameters(ByVal oQuery As String, ByVal mytb As Data.DataTable, ByVal NonQueryFlag As Boolean) As Long
		'oQuery => "insert into tab1(myname) values(@myname)"
		' typetb 為一table 內含兩行 ,,第1行為欄位名稱,,,第2行為帶進的值,,第3行為value的類型

		'mytb.Rows(0)(0)='myname'......DB的欄位名稱
		'mytb.Rows(0)(1)='Value'.......值內容
		'mytb.Rows(0)(2)='ValueType'.......OleDbType內容char=129,........Data.OleDb.OleDbType.Char
		'     OleDb.OleDbType.Char=129 ,Date=7,Boolean=11, BigInt=20, Currency=6,Double=5,
		' Integer=3, Single=4

		Dim myi As Integer = 0
		Dim mystr As String = ""
		Dim namelen As Integer
		Dim mypic As Long = 0
		Dim tminsert As Date
		Dim myCk As Boolean
		Dim mydouble As Double = 0


		Dim ComUpdate As New OleDb.OleDbCommand(oQuery, oConn)
		For myi = 0 To mytb.Rows.Count - 1

			' The first pass creates the parameter and the second converts the value and assigns
			' it by the name "@" plus column 0; for example a row ("myname", "Tom", 129, 10) gives
			' a Char parameter @myname of size 10 holding "Tom".
			Select Case mytb.Rows(myi)(2)
				Case OleDb.OleDbType.Char
					namelen = CLng(mytb.Rows(myi)(3).ToString)
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Char, namelen))
				Case OleDb.OleDbType.Date
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Date))
				Case OleDb.OleDbType.Boolean
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Boolean))
				Case OleDb.OleDbType.BigInt
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.BigInt))
				Case OleDb.OleDbType.Currency
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Currency))
				Case OleDb.OleDbType.Double
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Double))
				Case OleDb.OleDbType.Integer
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Integer))
				Case OleDb.OleDbType.Single
					ComUpdate.Parameters.Add(New OleDb.OleDbParameter("@" & mytb.Rows(myi)(0).ToString, OleDb.OleDbType.Single))
			End Select

			Select Case CLng(mytb.Rows(myi)(2).ToString)
				Case OleDb.OleDbType.Char
					mystr = mytb.Rows(myi)(1).ToString
					ComUpdate.Parameters("@" & mytb.Rows(myi)(0).ToString).Value = mystr
				Case OleDb.OleDbType.Date
					tminsert = mytb.Rows(myi)(1)
					ComUpdate.Parameters("@" & mytb.Rows(myi)(0).ToString).Value = tminsert
				Case OleDb.OleDbType.Boolean
					myCk = mytb.Rows(myi)(1)
					ComUpdate.Parameters("@" & mytb.Rows(myi)(0).ToString).Value = myCk
				' BigInt and Integer both go through CLng, so the text "42" becomes 42.
				Case OleDb.OleDbType.BigInt, OleDb.OleDbType.Integer
					mypic = CLng(mytb.Rows(myi)(1).ToString)
					ComUpdate.Parameters("@" & mytb.Rows(myi)(0).ToString).Value = mypic
				Case OleDb.OleDbType.Currency, OleDb.OleDbType.Double, OleDb.OleDbType.Single
					mydouble = CDbl(mytb.Rows(myi)(1).ToString)
					ComUpdate.Parameters("@" & mytb.Rows(myi)(0).ToString).Value = mydouble
			End Select
		Next

		ComUpdate.CommandTimeout = 200
		' With NonQueryFlag set, the statement runs and the same command, still on the same
		' connection, is reused to read @@identity, giving the autonumber just created. Otherwise
		' the first column of the first row is returned, converted to Long.
		If NonQueryFlag = True Then
			ComUpdate.ExecuteNonQuery()
			' 傳回得到的identity 值，,,只適用於插入，創新資料時(autoincretement)
			ComUpdate.CommandTimeout = 200
			ComUpdate.CommandText = " SELECT @@identity"

			Return ComUpdate.ExecuteScalar()
		Else
			Return ComUpdate.ExecuteScalar()
		End If

	End Function
	''' <summary>
	''' Any error, including CLng on a DBNull result, lands on L0, so failure returns 0.
	''' </summary>
	Function CommandExecuteScalarLong(ByVal oQuery As String) As Long
		' 傳回得到的值，作用於 統計查詢時的:longs
		On Error GoTo L0
		Dim ComUpdate As New OleDb.OleDbCommand(oQuery, oConn)
		ComUpdate.CommandText = oQuery
		ComUpdate.CommandTimeout = 200
		Return CLng(ComUpdate.ExecuteScalar())
L0:
		Return 0
	End Function
	Function CommandExecuteScalarString(ByVal oQuery As String) As String
		' 傳回得到的值，作用於 統計查詢時的:String
		On Error GoTo L0

		Dim ComUpdate As New OleDb.OleDbCommand(oQuery, oConn)
		ComUpdate.CommandTimeout = 200
		ComUpdate.CommandText = oQuery
		' When there are no rows ExecuteScalar gives Nothing and ToString raises, so that case
		' also returns an empty string.
		Return "" & ComUpdate.ExecuteScalar().ToString()
L0:
		Return ""
	End Function

	''' <summary>
	''' cb is late bound, so any object with Items and SelectedIndex works. Columns 0 and 1 of each
	''' row go into a new myList item, so the query must return at least two columns.
	''' </summary>
	Sub DbComboBox(ByVal oQuery As String, ByVal cb As Object, Optional ByVal ListFlag As Boolean = True)
		'為了合併db載入 combo 的工作
		Dim myi As Integer = 0
		cb.Items.Clear()
		Dim ot As Data.DataTable = dbDataTable(oQuery)
		While myi < ot.Rows.Count
			cb.Items.Add(New myList(ot.Rows(myi)(0), ot.Rows(myi)(1)))
			myi += 1
		End While

		' The first item is selected only when the list is not empty and ListFlag is True.
		If cb.Items.Count > 0 And ListFlag = True Then
			cb.SelectedIndex = 0
		End If
	End Sub
	Sub DbComboBoxOne(ByVal oQuery As String, ByVal cb As Object, Optional ByVal ListFlag As Boolean = True)
		'為了合併db載入 combo 的工作   只有載入一列(使用)
		Dim myi As Integer = 0
		cb.Items.Clear()
		Dim ot As Data.DataTable = dbDataTable(oQuery)
		While myi < ot.Rows.Count
			' Only column 0 is added, as its raw value.
			cb.Items.Add(ot.Rows(myi)(0))
			myi += 1
		End While

		If cb.Items.Count > 0 And ListFlag = True Then
			cb.SelectedIndex = 0
		End If
	End Sub


	''' <summary>
	''' Uses its own connection string with the Admin user and reads the whole accessTest table into
	''' a new DataSet, under a table of the same name.
	''' </summary>
	Function FetchData(ByVal FileName As String) As Data.DataSet
		''''''''' 利用命令路徑連上 Access

		'設定資料庫路徑及密碼
		Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
							"Data Source=" & FileName & ";User ID=Admin;Password="
		Dim strSQL As String = "SELECT * FROM accessTest"


		'建立 OleDbConnection 及 OleDbDataAdapter 物件，
		'由於 OleDbDataAdapter 物件會自己開啟連線及關閉連線，所以其實可以只寫 OleDbDataAdapter 物件，
		'OleDbConnection 的物件是完全不用寫出來的。
		oConn = New OleDb.OleDbConnection(strConn)
		oData = New OleDb.OleDbDataAdapter(strSQL, oConn)
		resultSet = New Data.DataSet

		' An OleDbException is passed on to the caller; other errors show a message and resultSet is returned.
		Try
			'  同時開啟連結
			oConn.Open()

			'       用 OleDbDataAdapter 將資料填入 resultSet，resultSet 是個 DataSet 物件
			oData.Fill(resultSet, "accessTest")

			oConn.Close()

		Catch myerr As OleDb.OleDbException
			' An OleDbException goes to the caller, while any other error only shows a message, so
			' resultSet may come back without rows.
			Throw
		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace)
		Finally
			' The cleanup also disposes oComm and oData and sets all three fields to Nothing, so
			' after this call the instance holds no open connection.
			If (Not oConn Is Nothing) Then
				oConn.Dispose()
			End If

			oConn = Nothing

			If (Not oComm Is Nothing) Then
				oComm.Dispose()
			End If

			oComm = Nothing

			If (Not oData Is Nothing) Then
				oData.Dispose()
			End If

			oData = Nothing
		End Try
		Return resultSet
	End Function
	'自訂建立 DataAdapter 函式
	Private Function demo_CreateCustomerAdapter( _
			ByVal connection As OleDb.OleDbConnection) As OleDb.OleDbDataAdapter

		' NOTE: 請記得 SelectCommand、UpdateCommand、
		Dim adapter As New OleDb.OleDbDataAdapter()
		Dim command As OleDb.OleDbCommand

		' SELECT 命令
		command = New OleDb.OleDbCommand("SELECT * FROM dbo.Customers " & _
				"WHERE Country = ? AND City = ?", connection)
		' OleDb placeholders are positional, so Country and City must be added in the order their
		' question marks appear.
		command.Parameters.Add("Country", OleDb.OleDbType.VarChar, 15)
		command.Parameters.Add("City", OleDb.OleDbType.VarChar, 15)
		adapter.SelectCommand = command

		' UPDATE 命令，必須使用陳述式形式的 DbParameter 設定至 DataSourceColumn 屬性
		command = New OleDb.OleDbCommand("UPDATE dbo.Customers SET " & _
			"CustomerID = ?, CompanyName = ? WHERE CustomerID = ?", connection)
		command.Parameters.Add("CustomerID", OleDb.OleDbType.Char, _
			5, "CustomerID")
		command.Parameters.Add("CompanyName", OleDb.OleDbType.VarChar, _
			40, "CompanyName")
		Dim myParameter As OleDb.OleDbParameter = _
			command.Parameters.Add("oldCustomerID", OleDb.OleDbType.Char, _
				5, "CustomerID")
		' Reading the Original row version makes the WHERE clause match the key the row had before
		' it was edited, even if CustomerID itself was changed.
		myParameter.SourceVersion = DataRowVersion.Original
		adapter.UpdateCommand = command
		Return adapter

	End Function

	' Note: 先呼叫 SelectCommand 
	Public Shared Function demo_CreateCustomerAdapter2( _
			ByVal connection As OleDb.OleDbConnection) As OleDb.OleDbDataAdapter

		' 定義與設定 Command
		Dim adapter As New OleDb.OleDbDataAdapter()
		' Being Shared, it needs no instance or open oConn; the adapter gets only a select and an
		' insert command.
		Dim command As OleDb.OleDbCommand

		' 建立 SELECT 命令
		command = New OleDb.OleDbCommand( _
				"SELECT CustomerID FROM Customers WHERE Country = ? AND City = ?", _
				connection)
		command.Parameters.Add("Country", OleDb.OleDbType.VarChar, 15)
		command.Parameters.Add("City", OleDb.OleDbType.VarChar, 15)
		adapter.SelectCommand = command

		' 建立 INSERT 命令
		command = New OleDb.OleDbCommand( _
				"INSERT INTO Customers (CustomerID, CompanyName) " & _
				"VALUES (?, ?)", connection)
		' The source column names let an adapter Update take each inserted row's CustomerID and
		' CompanyName values.
		command.Parameters.Add("CustomerID", OleDb.OleDbType.Char, _
				5, "CustomerID")
		command.Parameters.Add("CompanyName", OleDb.OleDbType.VarChar, _
					   40, "CompanyName")
		adapter.InsertCommand = command

		Return adapter
	End Function

End Class
