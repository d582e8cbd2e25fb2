' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0 through System.Data.OleDb), which Mono lacks.
' The .mdb files are SQLite files reached through Mono.Data.Sqlite; the Jet SQL the program sends is translated:
' ? parameters by position, Top n, now(), @@identity, and True/False and Yes/No values as -1/0.
Namespace OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        BigInt = 20
        [Char] = 129
        VarChar = 200
    End Enum

    ''' <summary>
    ''' The System.Data.OleDb exception has no public constructor and carries an Errors collection.
    ''' This one is built only from a message and an inner exception.
    ''' </summary>
    Public Class OleDbException
        Inherits System.Data.Common.DbException
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable
        Friend ReadOnly Db As SqliteConnection

        ' Only the Data Source is used; a Jet database password is accepted and not checked.
        Public Sub New(ByVal connectionString As String)
            Dim m As Match = Regex.Match(connectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            Db = New SqliteConnection("Data Source=" & m.Groups(1).Value.Trim().Replace("\"c, "/"c) & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Try
                Db.Open()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        Public Sub Close()
            Db.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Db.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Friend Name As String, Type As OleDbType, Size As Integer, SourceColumn As String
        Public Property Value As Object
        Public Property SourceVersion As DataRowVersion = DataRowVersion.Current

        Public Sub New(ByVal name As String, ByVal type As OleDbType, Optional ByVal size As Integer = 0)
            Me.Name = name : Me.Type = type : Me.Size = size
        End Sub

        ' The value as Jet stores it: Yes/No as -1/0, dates as text SQLite reads back as dates, text cut to Size.
        Friend Function Stored() As Object
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DBNull.Value
            Select Case Type
                Case OleDbType.Boolean : Return If(CBool(Value), -1L, 0L)
                Case OleDbType.Date : Return CDate(Value).ToString("yyyy-MM-dd HH:mm:ss")
                Case OleDbType.Integer, OleDbType.BigInt : Return CLng(Value)
                Case OleDbType.Single, OleDbType.Double, OleDbType.Currency : Return CDbl(Value)
            End Select
            Dim s As String = CStr(Value)
            Return If(Size > 0 AndAlso s.Length > Size, s.Substring(0, Size), s)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly List As New List(Of OleDbParameter)

        Public Function Add(ByVal p As OleDbParameter) As OleDbParameter
            List.Add(p)
            Return p
        End Function

        Public Function Add(ByVal name As String, ByVal type As OleDbType, ByVal size As Integer, Optional ByVal sourceColumn As String = "") As OleDbParameter
            Dim p As New OleDbParameter(name, type, size)
            p.SourceColumn = sourceColumn
            Return Add(p)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As OleDbParameter
            Get
                Dim p As OleDbParameter = List.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Throw New IndexOutOfRangeException("No parameter named " & name)
                Return p
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New OleDbParameterCollection
        Private ReadOnly conn As OleDbConnection

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            CommandText = sql
            Me.conn = conn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Try
                Using c As SqliteCommand = ToSqlite()
                    Return c.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Try
                Using c As SqliteCommand = ToSqlite()
                    Return c.ExecuteScalar()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        ' Jet SQL to SQLite, outside the quoted literals; the n-th ? takes the n-th parameter.
        Friend Function ToSqlite() As SqliteCommand
            Dim c As SqliteCommand = conn.Db.CreateCommand()
            Dim parts() As String = Regex.Split(CommandText, "('(?:[^']|'')*')")
            Dim n As Integer = 0
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = Regex.Replace(parts(i), "\bnow\s*\(\s*\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)
                parts(i) = Regex.Replace(parts(i), "@@identity\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
                parts(i) = Regex.Replace(parts(i), "\btrue\b", "-1", RegexOptions.IgnoreCase)
                parts(i) = Regex.Replace(parts(i), "\bfalse\b", "0", RegexOptions.IgnoreCase)
                parts(i) = Regex.Replace(parts(i), "\?", Function(m)
                                                            n += 1
                                                            Return "@p" & n
                                                        End Function)
            Next
            Dim sql As String = String.Concat(parts)
            Dim top As Match = Regex.Match(sql, "^\s*select\s+(distinct\s+)?top\s+(\d+)\s", RegexOptions.IgnoreCase)
            ' Jet's TOP n also returns rows tied with the last one under ORDER BY, while LIMIT n
            ' stops at exactly n rows. For example, SELECT TOP 2 x FROM t ORDER BY x becomes
            ' SELECT x FROM t ORDER BY x LIMIT 2.
            If top.Success Then sql = "SELECT " & top.Groups(1).Value & sql.Substring(top.Length) & " LIMIT " & top.Groups(2).Value
            If n > Parameters.List.Count Then Throw New OleDbException("No value given for one or more required parameters.", Nothing)
            For i As Integer = 1 To n
                c.Parameters.Add(New SqliteParameter("@p" & i, Parameters.List(i - 1).Stored()))
            Next
            c.CommandText = sql
            c.CommandTimeout = CommandTimeout
            Return c
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Only Fill is provided here. InsertCommand and UpdateCommand are held but never run, because
    ''' this adapter has no Update method, unlike the System.Data.OleDb adapter.
    ''' </summary>
    Public Class OleDbDataAdapter
        Implements IDisposable
        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, conn)
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Try
                Using c As SqliteCommand = SelectCommand.ToSqlite(), a As New SqliteDataAdapter(c)
                    Return a.Fill(table)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Function Fill(ByVal data As DataSet, Optional ByVal tableName As String = "Table") As Integer
            Dim t As DataTable = If(data.Tables.Contains(tableName), data.Tables(tableName), data.Tables.Add(tableName))
            Return Fill(t)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
