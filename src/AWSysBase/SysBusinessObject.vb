Imports System.Reflection

Namespace Global.AWSysBase
    ''' <summary>
    ''' The one base of the business classes: a row of a table, named by its key field. The
    ''' columns are the derived class's public read/write properties of simple types whose names
    ''' the table has as columns; the property named like the key field is the key. A value is
    ''' converted to its column's type and goes as a parameter. NULL reads as the type's default
    ''' ("" for text); an unset date (Date.MinValue) is written as NULL.
    ''' </summary>
    Public MustInherit Class SysBusinessObject
        ''' <summary>
        ''' The service runs every database command; when SetService was never called, the Service
        ''' property creates its own SysServer on first use.
        ''' </summary>
        Protected m_objService As SysServer
        Private m_strTable As String
        Private m_strKeyField As String
        ''' <summary>
        ''' m_oLoadedKey is the key of the row last loaded or saved. An update targets it in its
        ''' WHERE clause, so editing the key property afterwards moves that row rather than
        ''' inserting a new one.
        ''' </summary>
        Private m_oLoadedKey As Object

        ' column name (lower case) -> PostgreSQL data type, per table
        Private Shared ReadOnly s_oColumns As New Dictionary(Of String, Dictionary(Of String, String))

        ''' <summary>
        ''' A new object has no loaded key and the status new, so SaveToDB inserts until a load or
        ''' save succeeds.
        ''' </summary>
        Protected Sub New(ByVal strTable As String, ByVal strKeyField As String)
            m_strTable = strTable
            m_strKeyField = strKeyField
            ObjStatus = SysConst.SysObjStatusConstants.sysStCreateNew
        End Sub

        ''' <summary>For a class whose table follows its data (a maintain type's table): the table and key field from now on.</summary>
        Protected Sub SetTable(ByVal strTable As String, ByVal strKeyField As String)
            ' Later commands use the new table; the column cache is kept per table name, so a
            ' table not seen before has its columns queried on first use.
            m_strTable = strTable
            m_strKeyField = strKeyField
        End Sub

        ''' <summary>
        ''' Every load, save and delete clears ErrorMessage first and sets it to the exception's or
        ''' the missing row's text on failure.
        ''' </summary>
        Public Property ErrorMessage As String = ""

        ''' <summary>SysConst.SysObjStatusConstants: 0 new, 1 in the database, 2 in the database and edited.</summary>
        Public Property ObjStatus As Integer

        ''' <summary>
        ''' The service passed here is the one every later command of this object uses.
        ''' </summary>
        Public Sub SetService(ByVal oService As SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Reads the row whose key is lKeyID (SELECT * ... WHERE key=?).</summary>
        Public Overridable Function LoadFromDB(ByVal lKeyID As Long) As Boolean
            ' The Long key is converted to the key column's type by ColumnPara; for example, it
            ' becomes an Integer for an integer column and text for a text column.
            Return LoadFromDBKey(lKeyID)
        End Function

        ''' <summary>LoadFromDB for a key of any type (e.g. a text key).</summary>
        Protected Function LoadFromDBKey(ByVal oKey As Object) As Boolean
            ErrorMessage = ""
            Try
                ' The key goes as a parameter; the table and key field names are joined into the
                ' SQL text.
                Dim oTable As DataTable = Service.DB_CmdTable("Select * From " & m_strTable & " Where " & m_strKeyField & "=?", ColumnPara(m_strKeyField, oKey))
                ' When no row matches, the properties keep their values and the status is
                ' unchanged.
                If oTable.Rows.Count = 0 Then
                    ErrorMessage = m_strTable & ": no record " & m_strKeyField & "=" & CStr(oKey)
                    Return False
                End If
                Dim oRow As DataRow = oTable.Rows(0)
                ' Only properties whose names the result has as columns are set; FromDb turns NULL
                ' into "" or the type's default.
                For Each oProp As PropertyInfo In ColumnProperties()
                    If oTable.Columns.Contains(oProp.Name) Then oProp.SetValue(Me, FromDb(oRow(oProp.Name), oProp.PropertyType), Nothing)
                Next
                ' The key is remembered so that a later save updates this row even if the key
                ' property is changed in between.
                m_oLoadedKey = KeyValue()
                ObjStatus = SysConst.SysObjStatusConstants.sysStSearchLoad
                Return True
            Catch ex As Exception
                ' A failure part way through can leave some properties already set from the row.
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Writes the object: a loaded row (status 1 or 2) is updated; a new one with an empty key is inserted and
        ''' takes the key the database gives; a new one with a key is inserted with that key (a key
        ''' already taken is refused, as by the table's primary key).
        ''' </summary>
        Public Overridable Function SaveToDB() As Boolean
            ErrorMessage = ""
            Try
                ' The key property is found by name, ignoring case, and is kept out of the column
                ' list; it is only written on an insert with a given key or when an update changes
                ' it.
                Dim oKeyProp As PropertyInfo = Nothing
                Dim aCols As New List(Of String), aParas As New List(Of Object)
                For Each oProp As PropertyInfo In ColumnProperties()
                    If String.Compare(oProp.Name, m_strKeyField, True) = 0 Then oKeyProp = oProp : Continue For
                    aCols.Add(oProp.Name)
                    ' Each value is converted to its column's type now, so a bad value fails here,
                    ' inside the Try.
                    aParas.Add(ColumnPara(oProp.Name, oProp.GetValue(Me, Nothing)))
                Next
                Dim oKey As Object = KeyValue()
                Dim oResult As DataTable
                ' The update path needs both a non-new status and a remembered key. An object
                ' marked loaded by hand, without a load or save, still falls through to an insert.
                If ObjStatus <> SysConst.SysObjStatusConstants.sysStCreateNew AndAlso m_oLoadedKey IsNot Nothing Then
                    ' The update returns the key through Returning; zero rows means no row had the
                    ' remembered key, for example because it was deleted meanwhile.
                    oResult = UpdateRow(aCols, aParas, oKey, m_oLoadedKey)
                    If oResult.Rows.Count = 0 Then
                        ErrorMessage = m_strTable & ": no record " & m_strKeyField & "=" & CStr(m_oLoadedKey)
                        Return False
                    End If
                ElseIf IsEmptyKey(oKey) Then
                    oResult = InsertRow(aCols, aParas)
                Else
                    ' A given key is inserted as the first column; a key already taken makes the
                    ' insert throw, and its message becomes ErrorMessage.
                    aCols.Insert(0, m_strKeyField)
                    aParas.Insert(0, ColumnPara(m_strKeyField, oKey))
                    oResult = InsertRow(aCols, aParas)
                End If
                ' The first column of the Returning result is the key. An insert that got 57
                ' therefore leaves the key property at 57.
                If oKeyProp IsNot Nothing AndAlso oResult.Rows.Count > 0 Then
                    oKeyProp.SetValue(Me, FromDb(oResult.Rows(0)(0), oKeyProp.PropertyType), Nothing)
                End If
                ' With the key remembered and the status loaded, calling SaveToDB again updates
                ' the same row instead of inserting a second one.
                m_oLoadedKey = KeyValue()
                ObjStatus = SysConst.SysObjStatusConstants.sysStSearchLoad
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>SaveToDB as pages call it with a save flag or two (SaveToDB(-1), SaveToDB(1, -1)): the same save.</summary>
        Public Function SaveToDB(ByVal lFlag As Integer, Optional ByVal lFlag2 As Integer = -1) As Boolean
            ' Both flags are ignored; the call is the plain save.
            Return SaveToDB()
        End Function

        ''' <summary>
        ''' Back to a new object's values (those a new object of the class starts with); bKeepKey
        ''' keeps the key and the status, so the object still saves over its row.
        ''' </summary>
        Public Overridable Sub ClearData(Optional ByVal bKeepKey As Boolean = False)
            ' A fresh instance supplies the starting values, including initializers such as "", so
            ' each class's own defaults are restored. It needs a constructor without parameters.
            Dim oNew As Object = Activator.CreateInstance(Me.GetType())
            For Each oProp As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                ' The base's own properties, read-only properties and indexed ones such as
                ' OpDate(n) are left as they are.
                If oProp.DeclaringType Is GetType(SysBusinessObject) OrElse Not oProp.CanWrite OrElse oProp.GetIndexParameters().Length > 0 Then Continue For
                If Not IsSimpleType(oProp.PropertyType) Then Continue For
                ' With bKeepKey, the key, the remembered key and the status are kept, so the next
                ' save writes the cleared values over the same row.
                If bKeepKey AndAlso String.Compare(oProp.Name, m_strKeyField, True) = 0 Then Continue For
                oProp.SetValue(Me, oProp.GetValue(oNew, Nothing), Nothing)
            Next
            ErrorMessage = ""
            If Not bKeepKey Then
                ' Without it, the object becomes new and its next save inserts.
                m_oLoadedKey = Nothing
                ObjStatus = SysConst.SysObjStatusConstants.sysStCreateNew
            End If
        End Sub

        ''' <summary>Deletes the object's row.</summary>
        Public Overridable Function DeleteFromDB() As Boolean
            ' The remembered key comes first, so a key property edited after loading still deletes
            ' the loaded row; an object never loaded or saved uses its current key.
            Return DeleteFromDBKey(If(m_oLoadedKey, KeyValue()))
        End Function

        ''' <summary>Deletes the row whose key is lKeyID.</summary>
        Public Overridable Function DeleteFromDB(ByVal lKeyID As Long) As Boolean
            ' This deletes by key without loading, and it still resets this object to new, even
            ' when lKeyID is not its own key.
            Return DeleteFromDBKey(lKeyID)
        End Function

        ''' <summary>DeleteFromDB for a key of any type.</summary>
        Protected Function DeleteFromDBKey(ByVal oKey As Object) As Boolean
            ErrorMessage = ""
            Try
                ' The result is True whether or not a row had that key; only an exception gives
                ' False.
                Service.DB_CmdTable("Delete From " & m_strTable & " Where " & m_strKeyField & "=?", ColumnPara(m_strKeyField, oKey))
                m_oLoadedKey = Nothing
                ObjStatus = SysConst.SysObjStatusConstants.sysStCreateNew
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

#Region "inner"
        Private ReadOnly Property Service As SysServer
            Get
                ' The service is created lazily, so an object used without SetService gets its own
                ' SysServer.
                If m_objService Is Nothing Then m_objService = New SysServer
                Return m_objService
            End Get
        End Property

        ''' <summary>
        ''' aArgs starts with the column values in aCols order; the parameters for the changed key
        ''' and the WHERE key are appended after them, matching the order of the ? marks.
        ''' </summary>
        Private Function UpdateRow(ByVal aCols As List(Of String), ByVal aParas As List(Of Object), ByVal oNewKey As Object, ByVal oWhereKey As Object) As DataTable
            Dim aSet As New List(Of String), aArgs As New List(Of Object)(aParas)
            For Each strCol As String In aCols
                aSet.Add(strCol & "=?")
            Next
            ' When the key changed since loading, it is set too. For example, loaded as 10 and now
            ' 12 gives "Set a=?, ..., Key=? Where Key=?" with 12, then 10.
            If Not Object.Equals(oNewKey, oWhereKey) Then
                aSet.Add(m_strKeyField & "=?")
                aArgs.Add(ColumnPara(m_strKeyField, oNewKey))
            End If
            aArgs.Add(ColumnPara(m_strKeyField, oWhereKey))
            ' With no columns to set, the key is set to itself so the SQL stays valid and
            ' Returning still tells whether the row exists.
            If aSet.Count = 0 Then aSet.Add(m_strKeyField & "=" & m_strKeyField)
            Return Service.DB_CmdTable("Update " & m_strTable & " Set " & String.Join(", ", aSet) & " Where " & m_strKeyField & "=? Returning " & m_strKeyField, aArgs.ToArray())
        End Function

        Private Function InsertRow(ByVal aCols As List(Of String), ByVal aParas As List(Of Object)) As DataTable
            Dim strSQL As String
            ' With no columns, the row is inserted with all column defaults.
            If aCols.Count = 0 Then
                strSQL = "Insert Into " & m_strTable & " Default Values"
            Else
                Dim aMarks As New List(Of String)
                For i As Integer = 1 To aCols.Count
                    aMarks.Add("?")
                Next
                strSQL = "Insert Into " & m_strTable & " (" & String.Join(", ", aCols) & ") Values (" & String.Join(", ", aMarks) & ")"
            End If
            ' Returning the key gives the caller the database-assigned key of the new row.
            Return Service.DB_CmdTable(strSQL & " Returning " & m_strKeyField, aParas.ToArray())
        End Function

        Private Function KeyValue() As Object
            ' The key property is matched ignoring case; a class without one falls back to the
            ' remembered key.
            Dim oProp As PropertyInfo = Me.GetType().GetProperty(m_strKeyField, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If oProp Is Nothing Then Return m_oLoadedKey
            Return oProp.GetValue(Me, Nothing)
        End Function

        Private Shared Function IsEmptyKey(ByVal oKey As Object) As Boolean
            If oKey Is Nothing OrElse IsDBNull(oKey) Then Return True
            If TypeOf oKey Is String Then Return CStr(oKey).Trim().Length = 0
            Try
                Return Convert.ToDouble(oKey) = 0
            Catch
                Return False
            End Try
        End Function

        ''' <summary>The column properties: public, read/write, of a simple type, and a column of the table.</summary>
        Private Function ColumnProperties() As List(Of PropertyInfo)
            ' If the table has no columns in the schema, the map is empty and the name filter
            ' below is skipped, so every simple property counts as a column.
            Dim oColumns As Dictionary(Of String, String) = TableColumns()
            Dim aProps As New List(Of PropertyInfo)
            Dim oSeen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each oProp As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                ' ErrorMessage and ObjStatus are declared by the base and are never columns.
                If oProp.DeclaringType Is GetType(SysBusinessObject) Then Continue For
                ' Indexed properties such as OpDate(n) are left out, as are read-only ones.
                If Not oProp.CanRead OrElse Not oProp.CanWrite OrElse oProp.GetIndexParameters().Length > 0 Then Continue For
                If oProp.GetSetMethod() Is Nothing OrElse Not IsSimpleType(oProp.PropertyType) Then Continue For
                ' Columns are keyed in lower case, so property names match them whatever their
                ' case.
                If oColumns.Count > 0 AndAlso Not oColumns.ContainsKey(oProp.Name.ToLowerInvariant()) Then Continue For
                ' A name that appears twice, for example differing only in case, is taken once,
                ' the first time it appears.
                If oSeen.Add(oProp.Name) Then aProps.Add(oProp)
            Next
            Return aProps
        End Function

        ''' <summary>
        ''' Any other type, such as Nullable or a class, is never treated as a column.
        ''' </summary>
        Private Shared Function IsSimpleType(ByVal oType As Type) As Boolean
            Return oType Is GetType(String) OrElse oType Is GetType(Integer) OrElse oType Is GetType(Long) OrElse
                oType Is GetType(Short) OrElse oType Is GetType(Double) OrElse oType Is GetType(Single) OrElse
                oType Is GetType(Decimal) OrElse oType Is GetType(Date) OrElse oType Is GetType(Boolean) OrElse
                oType Is GetType(Byte) OrElse oType.IsEnum
        End Function

        Private Function TableColumns() As Dictionary(Of String, String)
            Dim strTable As String = m_strTable.ToLowerInvariant()
            ' The cache is read under the lock, but the query runs outside it; two threads may
            ' both query, and each stores the same content.
            SyncLock s_oColumns
                If s_oColumns.ContainsKey(strTable) Then Return s_oColumns(strTable)
            End SyncLock
            Dim oColumns As New Dictionary(Of String, String)
            ' The lower-cased table name matches the way PostgreSQL stores unquoted names,
            ' searched in the current schema.
            Dim oTable As DataTable = Service.DB_CmdTable("Select column_name, data_type From information_schema.columns Where table_schema=current_schema() And table_name=?", strTable)
            For Each oRow As DataRow In oTable.Rows
                oColumns(CStr(oRow(0)).ToLowerInvariant()) = CStr(oRow(1))
            Next
            ' An empty result is not cached, so a table without columns is queried again on each
            ' use.
            If oColumns.Count > 0 Then
                SyncLock s_oColumns
                    s_oColumns(strTable) = oColumns
                End SyncLock
            End If
            Return oColumns
        End Function

        ''' <summary>A value as a parameter of column strColumn: converted to the column's type.</summary>
        Private Function ColumnPara(ByVal strColumn As String, ByVal oValue As Object) As SysDBPara
            Dim strType As String = Nothing
            ' For an unknown column, strType stays Nothing and none of the cases match, so the
            ' value falls through to the untyped cases at the end.
            TableColumns().TryGetValue(strColumn.ToLowerInvariant(), strType)
            ' Enums go as Long numbers.
            If oValue IsNot Nothing AndAlso oValue.GetType().IsEnum Then oValue = Convert.ToInt64(oValue)
            ' Date.MinValue becomes Nothing here, which typed columns send as NULL; a text column
            ' gets "" instead.
            If TypeOf oValue Is Date AndAlso CDate(oValue) = Date.MinValue Then oValue = Nothing
            Select Case strType
                Case "integer"
                    ' SB_MyVal gives a Double, and CInt then rounds half to even; for example, 2.5
                    ' becomes 2.
                    Return New SysDBPara(If(oValue Is Nothing, Nothing, CObj(CInt(NumberOf(oValue)))), ADODB.DataTypeEnum.adInteger)
                Case "smallint"
                    Return New SysDBPara(If(oValue Is Nothing, Nothing, CObj(CShort(NumberOf(oValue)))), ADODB.DataTypeEnum.adSmallInt)
                Case "bigint"
                    Return New SysDBPara(If(oValue Is Nothing, Nothing, CObj(CLng(NumberOf(oValue)))), ADODB.DataTypeEnum.adBigInt)
                Case "numeric"
                    If oValue Is Nothing Then Return New SysDBPara(Nothing, ADODB.DataTypeEnum.adDecimal)
                    ' A Decimal is passed unchanged; anything else goes through SB_MyVal.
                    Return New SysDBPara(If(TypeOf oValue Is Decimal, oValue, CObj(CDec(NumberOf(oValue)))), ADODB.DataTypeEnum.adDecimal)
                Case "double precision", "real"
                    Return New SysDBPara(If(oValue Is Nothing, Nothing, CObj(NumberOf(oValue))), ADODB.DataTypeEnum.adDouble)
                Case "boolean"
                    ' Any number other than 0 is True.
                    Return New SysDBPara(If(oValue Is Nothing, Nothing, CObj(NumberOf(oValue) <> 0)), ADODB.DataTypeEnum.adBoolean)
                Case "character varying", "text", "character"
                    ' Nothing becomes "" rather than NULL for text columns.
                    If oValue Is Nothing Then Return New SysDBPara("", ADODB.DataTypeEnum.adVarWChar)
                    ' A date in a text column is written as text, for example "2020-01-31
                    ' 08:05:00".
                    If TypeOf oValue Is Date Then Return New SysDBPara(Format(oValue, "yyyy-MM-dd HH:mm:ss"), ADODB.DataTypeEnum.adVarWChar)
                    If TypeOf oValue Is Boolean Then Return New SysDBPara(If(CBool(oValue), "1", "0"), ADODB.DataTypeEnum.adVarWChar)
                    Return New SysDBPara(CStr(oValue), ADODB.DataTypeEnum.adVarWChar)
                Case "timestamp without time zone", "timestamp with time zone", "date"
                    If TypeOf oValue Is Date Then Return New SysDBPara(oValue, ADODB.DataTypeEnum.adDBTimeStamp)
                    ' Text that parses as a date is sent as that date; anything else is sent as
                    ' NULL.
                    If oValue IsNot Nothing AndAlso IsDate(oValue) Then Return New SysDBPara(CDate(oValue), ADODB.DataTypeEnum.adDBTimeStamp)
                    Return New SysDBPara(Nothing, ADODB.DataTypeEnum.adDBTimeStamp)
            End Select
            ' For a column not in the map, a Boolean goes as 1 or 0 and Nothing as a NULL text
            ' parameter.
            If TypeOf oValue Is Boolean Then Return New SysDBPara(If(CBool(oValue), 1, 0), ADODB.DataTypeEnum.adInteger)
            If oValue Is Nothing Then Return New SysDBPara(Nothing, ADODB.DataTypeEnum.adVarWChar)
            Return New SysDBPara(oValue)
        End Function

        Private Function NumberOf(ByVal oValue As Object) As Double
            ' All numeric conversion goes through the service's SB_MyVal.
            Return Service.SB_MyVal(oValue)
        End Function

        ''' <summary>A column's value as a property of type oType.</summary>
        Private Function FromDb(ByVal oValue As Object, ByVal oType As Type) As Object
            If oType Is GetType(String) Then
                ' For a text property, NULL becomes "" and a date becomes text in the same format
                ' ColumnPara writes.
                If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
                If TypeOf oValue Is Date Then Return Format(oValue, "yyyy-MM-dd HH:mm:ss")
                Return CStr(oValue)
            End If
            ' Any other NULL gives the type's default: 0, False or Date.MinValue.
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return If(oType.IsValueType, Activator.CreateInstance(oType), Nothing)
            If oType Is GetType(Date) Then
                If TypeOf oValue Is Date Then Return oValue
                If IsDate(oValue) Then Return CDate(oValue)
                ' Text that does not parse as a date becomes Date.MinValue, the same value as an
                ' unset date.
                Return Date.MinValue
            End If
            If oType Is GetType(Boolean) Then
                If TypeOf oValue Is Boolean Then Return oValue
                Return NumberOf(oValue) <> 0
            End If
            If oType Is GetType(Decimal) Then
                If TypeOf oValue Is Decimal Then Return oValue
                Return CDec(NumberOf(oValue))
            End If
            Dim dValue As Double = NumberOf(oValue)
            ' Enums take the number truncated toward zero by CLng.
            If oType.IsEnum Then Return [Enum].ToObject(oType, CLng(dValue))
            ' Integer types are first rounded by Math.Round, half to even; for example, 2.5
            ' becomes 2 and 3.7 becomes 4. Double and Single keep the fraction.
            Return Convert.ChangeType(If(oType Is GetType(Double) OrElse oType Is GetType(Single), dValue, Math.Round(dValue)), oType)
        End Function
#End Region
    End Class
End Namespace
