' Stands in for ADODB.Connection (Microsoft ActiveX Data Objects, COM) talking to SQL Server:
' here an Npgsql connection to PostgreSQL; every statement goes through SqlTranslator first.

Namespace ADODB

    Public Class Connection
        Private m_conn As NpgsqlConnection
        Private m_tx As NpgsqlTransaction

        Public Property ConnectionString As String = ""
        Public Property CommandTimeout As Integer = 30
        Public Property ConnectionTimeout As Integer = 15
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown

        Public ReadOnly Property State As Integer
            Get
                Return If(m_conn IsNot Nothing AndAlso m_conn.State = ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "",
                        Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If Not String.IsNullOrEmpty(ConnectionString) Then Me.ConnectionString = ConnectionString
            If State = ObjectStateEnum.adStateOpen Then Throw New COMException("Operation is not allowed when the object is open.", &H800A0E79)
            ' ConnectionTimeout, Mode and CursorLocation are kept but never handed to Npgsql, and
            ' Options is ignored. In ADO, ConnectionTimeout limits how long Open waits; here any
            ' open timeout comes only from the connection string.
            Dim b As New NpgsqlConnectionStringBuilder(Me.ConnectionString)
            If UserID <> "" Then b.Username = UserID
            If Password <> "" Then b.Password = Password
            m_conn = New NpgsqlConnection(b.ConnectionString)
            m_conn.Open()
        End Sub

        Public Sub Close()
            If m_tx IsNot Nothing Then m_tx.Dispose() : m_tx = Nothing
            If m_conn IsNot Nothing Then m_conn.Dispose() : m_conn = Nothing
        End Sub

        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing,
                                Optional ByVal Options As Integer = -1) As Recordset
            Dim n As Integer
            ' Options is ignored here, so adExecuteNoRecords or adCmdStoredProc changes nothing. A
            ' Recordset always comes back, closed when the statement returned no columns.
            Dim rs = Run(CommandText, Nothing, n)
            RecordsAffected = n
            Return rs
        End Function

        Public Function BeginTrans() As Integer
            RequireOpen()
            m_tx = m_conn.BeginTransaction()
            Return 1
        End Function

        Public Sub CommitTrans()
            If m_tx Is Nothing Then Throw New COMException("No transaction is active.", &H800A0CB3)
            m_tx.Commit() : m_tx.Dispose() : m_tx = Nothing
        End Sub

        Public Sub RollbackTrans()
            If m_tx Is Nothing Then Throw New COMException("No transaction is active.", &H800A0CB3)
            m_tx.Rollback() : m_tx.Dispose() : m_tx = Nothing
        End Sub

        Private Sub RequireOpen()
            If State <> ObjectStateEnum.adStateOpen Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
        End Sub

        ' Runs T-SQL (translated) with `?` parameters; the first result that has columns comes back as a
        ' static recordset, else a closed one, as ADO gives for a command that returns no rows.
        Friend Function Run(ByVal sql As String, ByVal params As IList(Of Parameter), ByRef affected As Integer,
                            Optional ByVal timeout As Integer = -1) As Recordset
            RequireOpen()
            Dim names As New Dictionary(Of String, String)(StringComparer.Ordinal)
            Dim functions As New HashSet(Of String)(StringComparer.Ordinal)
            Dim count As Integer
            Dim pgSql = SqlTranslator.Translate(sql, names, functions, count)
            Dim rs As New Recordset()
            ' SQL Server keeps a transaction going after a failed statement; PostgreSQL aborts it
            If m_tx IsNot Nothing Then m_tx.Save("adodb_stmt")
            Try
                Using cmd As New NpgsqlCommand(pgSql, m_conn, m_tx)
                    cmd.CommandTimeout = If(timeout >= 0, timeout, CommandTimeout)
                    cmd.AllResultTypesAreUnknown = True
                    If params IsNot Nothing Then
                        For k = 0 To Math.Min(count, params.Count) - 1
                            cmd.Parameters.Add(params(k).ToNpgsql("p" & (k + 1).ToString()))
                        Next
                    End If
                    Using rdr = cmd.ExecuteReader()
                        Do
                            If rdr.FieldCount > 0 Then rs.Load(rdr, names, functions) : Exit Do
                        Loop While rdr.NextResult()
                        While rdr.NextResult() : End While
                        affected = rdr.RecordsAffected
                    End Using
                End Using
                Log(sql, pgSql, Nothing)
                If m_tx IsNot Nothing Then m_tx.Release("adodb_stmt")
            Catch ex As PostgresException
                Log(sql, pgSql, ex.Message)
                If m_tx IsNot Nothing Then m_tx.Rollback("adodb_stmt")
                Throw New COMException(ex.MessageText & " [SQL: " & pgSql & "]", ex)
            End Try
            rs.ActiveConnection = Me
            Return rs
        End Function

        ' OBNENIA_SQLLOG=<file>: each statement as given, as sent, and PostgreSQL's error if any.
        Private Shared Sub Log(ByVal sql As String, ByVal pgSql As String, ByVal err As String)
            Dim path = Environment.GetEnvironmentVariable("OBNENIA_SQLLOG")
            If String.IsNullOrEmpty(path) Then Return
            Try
                SyncLock GetType(Connection)
                    IO.File.AppendAllText(path, "-- " & DateTime.Now.ToString("HH:mm:ss") & vbLf & sql & vbLf & "=> " & pgSql & vbLf &
                                          If(err Is Nothing, "", "!! " & err & vbLf))
                End SyncLock
            Catch
            End Try
        End Sub
    End Class

End Namespace
