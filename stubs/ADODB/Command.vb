' Stands in for ADODB.Command, Parameters and Parameter (Microsoft ActiveX Data Objects, COM):
' T-SQL with `?` placeholders run over Npgsql, the parameters bound in order as @p1, @p2 ...

Namespace ADODB

    Public Class Command
        Private ReadOnly m_params As New Parameters()

        ' a Connection, or a connection string (the command then opens a connection of its own)
        Public Property ActiveConnection As Object
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' Prepared is stored but Execute never reads it in this stub, unlike ADO, where setting it
        ''' to true asks the provider to compile the command before its first run.
        ''' </summary>
        Public Property Prepared As Boolean
        Public Property Name As String = ""

        Public ReadOnly Property Parameters As Parameters
            Get
                Return m_params
            End Get
        End Property

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adEmpty,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        ' Parameters (optional): values that replace those of the Parameters collection, in order.
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Parameters As Object = Nothing,
                                Optional ByVal Options As Integer = -1) As Recordset
            ' The Options argument is ignored in this stub, unlike ADO, where it tells the
            ' provider how to evaluate CommandText.
            Dim list As New List(Of Parameter)(m_params.List)
            Dim values = TryCast(Parameters, Object())
            If values IsNot Nothing Then
                For k = 0 To values.Length - 1
                    If k < list.Count Then
                        list(k) = New Parameter With {.Name = list(k).Name, .Type = list(k).Type, .Value = values(k)}
                    Else
                        list.Add(New Parameter With {.Value = values(k)})
                    End If
                Next
            End If
            Dim sql = CommandText
            Select Case CommandType
                Case CommandTypeEnum.adCmdStoredProc
                    sql = "SELECT * FROM " & sql & "(" & String.Join(", ", list.Where(Function(p) p.Direction <> ParameterDirectionEnum.adParamReturnValue).Select(Function(p) "?")) & ")"
                Case CommandTypeEnum.adCmdTable, CommandTypeEnum.adCmdTableDirect
                    sql = "SELECT * FROM " & sql
            End Select
            ' Return-value parameters are dropped here, and nothing is written back into output or
            ' return-value Parameter objects after the run. ADO, by contrast, fills those
            ' parameters once the command has executed.
            list = list.Where(Function(p) p.Direction <> ParameterDirectionEnum.adParamReturnValue).ToList()
            Dim n As Integer
            Dim rs As Recordset
            Dim conn = TryCast(ActiveConnection, Connection)
            If conn IsNot Nothing Then
                rs = conn.Run(sql, list, n, CommandTimeout)
            Else
                If ActiveConnection Is Nothing Then Throw New COMException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.", &H800A0E7D)
                conn = New Connection()
                conn.Open(CStr(ActiveConnection))
                Try
                    rs = conn.Run(sql, list, n, CommandTimeout)
                Finally
                    conn.Close()
                End Try
            End If
            RecordsAffected = n
            Return rs
        End Function
    End Class

    Public Class Parameters
        Implements IEnumerable

        Friend ReadOnly List As New List(Of Parameter)

        Public Sub Append(ByVal Obj As Object)
            List.Add(DirectCast(Obj, Parameter))
        End Sub

        Public Sub Delete(ByVal Index As Object)
            List.Remove(Item(Index))
        End Sub

        ''' <summary>
        ''' Refresh does nothing in this stub, unlike ADO, where it asks the provider for the
        ''' parameter definitions of the command.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    Dim p = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
                    Return p
                End If
                Return List(CInt(Index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Parameter
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adEmpty
        Public Property Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput
        Public Property Size As Integer
        Public Property Precision As Byte
        Public Property NumericScale As Byte
        Public Property Value As Object

        ' The value as SQL Server would take it for the declared type; flags (Boolean) as 1/0.
        Friend Function ToNpgsql(ByVal name As String) As NpgsqlParameter
            Dim v = Value
            If v Is Nothing Then v = DBNull.Value
            If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
            Dim p As New NpgsqlParameter(name, DBNull.Value)
            Dim blank = TypeOf v Is String AndAlso CStr(v).Trim() = ""
            Select Case Type
                Case DataTypeEnum.adInteger, DataTypeEnum.adSmallInt, DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt,
                     DataTypeEnum.adUnsignedSmallInt, DataTypeEnum.adBoolean
                    p.NpgsqlDbType = NpgsqlDbType.Integer
                    If Not TypeOf v Is DBNull Then v = If(blank, 0, CInt(v))
                Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedInt, DataTypeEnum.adUnsignedBigInt
                    p.NpgsqlDbType = NpgsqlDbType.Bigint
                    If Not TypeOf v Is DBNull Then v = If(blank, 0L, CLng(v))
                Case DataTypeEnum.adDouble, DataTypeEnum.adSingle
                    p.NpgsqlDbType = NpgsqlDbType.Double
                    If Not TypeOf v Is DBNull Then v = If(blank, 0.0, CDbl(v))
                Case DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adNumeric, DataTypeEnum.adVarNumeric
                    p.NpgsqlDbType = NpgsqlDbType.Numeric
                    If Not TypeOf v Is DBNull Then v = If(blank, 0D, CDec(v))
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp
                    p.NpgsqlDbType = NpgsqlDbType.Timestamp
                    If Not TypeOf v Is DBNull Then v = If(blank, New Date(1900, 1, 1), CDate(v))
                Case DataTypeEnum.adChar, DataTypeEnum.adWChar, DataTypeEnum.adVarChar, DataTypeEnum.adVarWChar,
                     DataTypeEnum.adLongVarChar, DataTypeEnum.adLongVarWChar, DataTypeEnum.adBSTR
                    p.NpgsqlDbType = NpgsqlDbType.Unknown   ' typed by PostgreSQL from where it stands, as a literal
                    If TypeOf v Is Date Then
                        v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
                    ElseIf Not TypeOf v Is DBNull Then
                        v = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                    End If
                Case DataTypeEnum.adGUID
                    p.NpgsqlDbType = NpgsqlDbType.Uuid
                    If TypeOf v Is String Then v = New Guid(CStr(v))
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary
                    p.NpgsqlDbType = NpgsqlDbType.Bytea
                Case Else
                    If TypeOf v Is DBNull OrElse TypeOf v Is String Then p.NpgsqlDbType = NpgsqlDbType.Unknown
            End Select
            p.Value = v
            Return p
        End Function
    End Class

End Namespace
