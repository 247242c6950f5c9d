' Stands in for ADODB.Recordset, Fields and Field (Microsoft ActiveX Data Objects, COM): a static,
' read-only cursor whose rows are read into memory when it opens, from PostgreSQL through Npgsql.

Namespace ADODB

    Public Class Recordset
        Private m_names As String() = {}
        Private m_rows As New List(Of Object())
        Private m_pos As Integer = -1
        Private m_open As Boolean
        Private ReadOnly m_fields As Fields

        Public Property ActiveConnection As Object
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Public Property LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Public Property Source As Object

        Public Sub New()
            m_fields = New Fields(Me)
        End Sub

        ' Source: T-SQL text or a Command; ActiveConnection: a Connection or a connection string
        ' (then the recordset opens a connection of its own for the query).
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified,
                        Optional ByVal Options As Integer = -1)
            If m_open Then Throw New COMException("Operation is not allowed when the object is open.", &H800A0E79)
            If Source IsNot Nothing Then Me.Source = Source
            If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = LockType
            Dim result As Recordset
            Dim n As Integer
            If TypeOf Me.Source Is Command Then
                result = DirectCast(Me.Source, Command).Execute()
            Else
                Dim sql = CStr(Me.Source)
                ' Of the command types, only adCmdTable is acted on. With adCmdStoredProc, unlike
                ' ADO, the name is not called as a procedure: it goes through as plain SQL text.
                If (Options And CommandTypeEnum.adCmdTable) <> 0 AndAlso (Options And CommandTypeEnum.adCmdText) = 0 AndAlso Options > 0 Then sql = "SELECT * FROM " & sql
                Dim conn = TryCast(Me.ActiveConnection, Connection)
                If conn IsNot Nothing Then
                    result = conn.Run(sql, Nothing, n)
                Else
                    conn = New Connection()
                    conn.Open(CStr(Me.ActiveConnection))
                    Try
                        result = conn.Run(sql, Nothing, n)
                    Finally
                        conn.Close()
                    End Try
                End If
            End If
            m_names = result.m_names : m_rows = result.m_rows
            m_pos = 0 : m_open = True
        End Sub

        Friend Sub Load(ByVal rdr As NpgsqlDataReader, ByVal names As Dictionary(Of String, String), ByVal functions As HashSet(Of String))
            ReDim m_names(rdr.FieldCount - 1)
            For k = 0 To rdr.FieldCount - 1
                Dim nm = rdr.GetName(k)
                Dim key = nm.ToLowerInvariant()
                Dim spelled As String = Nothing
                If nm = "?column?" Then
                    nm = ""
                ElseIf nm = key AndAlso names.TryGetValue(key, spelled) Then
                    nm = spelled
                ElseIf functions.Contains(key) Then
                    nm = ""   ' an unnamed expression: SQL Server leaves its name empty
                End If
                m_names(k) = nm
            Next
            While rdr.Read()
                Dim row(rdr.FieldCount - 1) As Object
                For k = 0 To rdr.FieldCount - 1
                    row(k) = ReadValue(rdr, k)
                Next
                m_rows.Add(row)
            End While
            m_pos = 0 : m_open = True
        End Sub

        ' Rows come as text (AllResultTypesAreUnknown) and are read here by column type: Npgsql's binary
        ' numeric fails on values wider than Decimal, which SQL Server would have rounded to its scale.
        Private Shared Function ReadValue(ByVal rdr As NpgsqlDataReader, ByVal k As Integer) As Object
            If rdr.IsDBNull(k) Then Return DBNull.Value
            Dim s = rdr.GetString(k)
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Dim typ = rdr.GetPostgresType(k).InternalName
            Select Case typ
                Case "int4" : Return Integer.Parse(s, inv)
                Case "int8" : Return Long.Parse(s, inv)
                Case "int2" : Return Short.Parse(s, inv)
                Case "numeric"
                    If s = "NaN" Then Return DBNull.Value
                    Return Decimal.Parse(s, Globalization.NumberStyles.Float, inv)
                Case "float8", "float4"
                    Dim d = If(s = "Infinity", Double.PositiveInfinity, If(s = "-Infinity", Double.NegativeInfinity, If(s = "NaN", Double.NaN, Double.Parse(s, Globalization.NumberStyles.Float, inv))))
                    If typ = "float4" Then Return CSng(d)
                    Return d
                Case "bool" : Return s = "t"
                Case "timestamp", "date"
                    Return Date.Parse(s, inv, Globalization.DateTimeStyles.None)
                Case "timestamptz"
                    Return DateTimeOffset.Parse(s, inv).LocalDateTime
                Case "time" : Return TimeSpan.Parse(s, inv)
                Case "uuid" : Return New Guid(s)
                Case "bytea"
                    If s.StartsWith("\x") Then
                        Dim b((s.Length - 2) \ 2 - 1) As Byte
                        For j = 0 To b.Length - 1
                            b(j) = Convert.ToByte(s.Substring(2 + j * 2, 2), 16)
                        Next
                        Return b
                    End If
                    Return Text.Encoding.UTF8.GetBytes(s)
            End Select
            Return s
        End Function

        Public ReadOnly Property Fields As Fields
            Get
                Return m_fields
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return m_fields(Index)
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(m_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                RequireOpen()
                Return m_pos >= m_rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                RequireOpen()
                Return m_pos < 0 OrElse m_rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                RequireOpen()
                ' ADO gives -1 for the default forward-only cursor; here the count of rows read is
                ' always returned, whatever CursorType holds.
                Return m_rows.Count
            End Get
        End Property

        Public Property AbsolutePosition As Integer
            Get
                ' ADO reports adPosBOF (-2) and adPosEOF (-3) before the first and after the last
                ' row. Here every position outside the rows gives -1.
                Return If(m_pos >= 0 AndAlso m_pos < m_rows.Count, m_pos + 1, -1)
            End Get
            Set(ByVal value As Integer)
                m_pos = value - 1
            End Set
        End Property

        Public Sub MoveFirst()
            RequireOpen()
            ' ADO raises an error for MoveFirst or MoveLast on an empty recordset. Here both only
            ' set the position to 0, which on an empty set reads as EOF.
            m_pos = 0
        End Sub

        Public Sub MoveLast()
            RequireOpen()
            m_pos = If(m_rows.Count = 0, 0, m_rows.Count - 1)
        End Sub

        Public Sub MoveNext()
            RequireOpen()
            If m_pos >= m_rows.Count Then Throw NoCurrentRecord()
            m_pos += 1
        End Sub

        Public Sub MovePrevious()
            RequireOpen()
            ' No check of CursorType is made. Moving backward works on the default forward-only
            ' cursor, where ADO would refuse.
            If m_pos < 0 OrElse m_rows.Count = 0 Then Throw NoCurrentRecord()
            m_pos -= 1
        End Sub

        Public Sub Move(ByVal NumRecords As Integer, Optional ByVal Start As Object = Nothing)
            RequireOpen()
            ' Start is ignored, so the move always counts from the current row. Going past either
            ' end clamps to BOF (-1) or EOF (Count) without raising an error.
            m_pos = Math.Max(-1, Math.Min(m_rows.Count, m_pos + NumRecords))
        End Sub

        Public Sub Close()
            RequireOpen()
            m_open = False
            m_rows = New List(Of Object()) : m_names = {} : m_pos = -1
        End Sub

        Private Sub RequireOpen()
            If Not m_open Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
        End Sub

        Private Shared Function NoCurrentRecord() As COMException
            Return New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
        End Function

        Friend ReadOnly Property FieldCount As Integer
            Get
                Return m_names.Length
            End Get
        End Property

        Friend Function FieldName(ByVal k As Integer) As String
            Return m_names(k)
        End Function

        Friend Function IndexOf(ByVal name As String) As Integer
            For k = 0 To m_names.Length - 1
                If String.Equals(m_names(k), name, StringComparison.OrdinalIgnoreCase) Then Return k
            Next
            Return -1
        End Function

        Friend Function CurrentValue(ByVal k As Integer) As Object
            RequireOpen()
            If m_pos < 0 OrElse m_pos >= m_rows.Count Then Throw NoCurrentRecord()
            Return m_rows(m_pos)(k)
        End Function

        Friend Function ColumnType(ByVal k As Integer) As Type
            For Each r In m_rows
                If Not TypeOf r(k) Is DBNull Then Return r(k).GetType()
            Next
            Return GetType(String)
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable

        Private ReadOnly m_rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            m_rs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_rs.FieldCount
            End Get
        End Property

        ' by position (0-based) or by name, case-insensitive
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim k As Integer
                If TypeOf Index Is String Then
                    k = m_rs.IndexOf(CStr(Index))
                Else
                    k = CInt(Index)
                End If
                If k < 0 OrElse k >= m_rs.FieldCount Then
                    Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
                End If
                Return New Field(m_rs, k)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of Field)
            For k = 0 To Count - 1
                l.Add(New Field(m_rs, k))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    ' A column of the current row. Converts as its Value does, so `rs!Name & ""` and
    ' CStr(rs("Name")) read the value as they did through COM.
    Public Class Field
        Implements IConvertible

        Private ReadOnly m_rs As Recordset
        Private ReadOnly m_index As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            m_rs = rs : m_index = index
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_rs.FieldName(m_index)
            End Get
        End Property

        ''' <summary>
        ''' Read-only here, unlike ADO's Field.Value, which can be assigned. A set LockType does not
        ''' make rows writable.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Return m_rs.CurrentValue(m_index)
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                ' Taken from the .NET type of the column's first non-null value, not from column
                ' metadata. So uuid and bytea columns report adVarWChar instead of adGUID or
                ' adBinary, date columns report adDBTimeStamp, and an all-null column reports
                ' adVarWChar.
                Select Case System.Type.GetTypeCode(m_rs.ColumnType(m_index))
                    Case TypeCode.Int16 : Return DataTypeEnum.adSmallInt
                    Case TypeCode.Int32 : Return DataTypeEnum.adInteger
                    Case TypeCode.Int64 : Return DataTypeEnum.adBigInt
                    Case TypeCode.Decimal : Return DataTypeEnum.adNumeric
                    Case TypeCode.Double : Return DataTypeEnum.adDouble
                    Case TypeCode.Single : Return DataTypeEnum.adSingle
                    Case TypeCode.DateTime : Return DataTypeEnum.adDBTimeStamp
                    Case TypeCode.Boolean : Return DataTypeEnum.adBoolean
                    Case Else : Return DataTypeEnum.adVarWChar
                End Select
            End Get
        End Property

        Public Overrides Function ToString() As String
            Dim v = Value
            Return If(TypeOf v Is DBNull, "", Convert.ToString(v))
        End Function

        Private ReadOnly Property Conv As IConvertible
            Get
                Dim v = Value
                Dim c = TryCast(v, IConvertible)
                If c Is Nothing Then Return v.ToString()
                Return c
            End Get
        End Property

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Conv.GetTypeCode()
        End Function
        Public Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Conv.ToBoolean(p)
        End Function
        Public Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Conv.ToChar(p)
        End Function
        Public Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Conv.ToSByte(p)
        End Function
        Public Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Conv.ToByte(p)
        End Function
        Public Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Conv.ToInt16(p)
        End Function
        Public Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Conv.ToUInt16(p)
        End Function
        Public Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Conv.ToInt32(p)
        End Function
        Public Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Conv.ToUInt32(p)
        End Function
        Public Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Conv.ToInt64(p)
        End Function
        Public Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Conv.ToUInt64(p)
        End Function
        Public Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Conv.ToSingle(p)
        End Function
        Public Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Conv.ToDouble(p)
        End Function
        Public Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Conv.ToDecimal(p)
        End Function
        Public Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Conv.ToDateTime(p)
        End Function
        Public Function ToString1(p As IFormatProvider) As String Implements IConvertible.ToString
            Return Conv.ToString(p)
        End Function
        Public Function ToType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            If t Is GetType(Object) OrElse t Is GetType(Field) Then Return Me
            Return Conv.ToType(t, p)
        End Function
    End Class

End Namespace
