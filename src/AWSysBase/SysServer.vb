Namespace Global.AWSysBase
    ''' <summary>
    ''' The service every page and business object works through (G_objService): one per session,
    ''' holding the login parameters in memory. It reaches the database only through ADODB, on the
    ''' connection string of appSettings "ConnString"; each call takes a pooled connection and gives
    ''' it back, and a recordset it returns is disconnected.
    ''' Login parameters (LG_GetParaStr): 100 department, 101 employee number, 102 employee name,
    ''' 103 language (0..4: SysCaption.Caption0..4), 104 right group (PreviligeID), 110 warehouse,
    ''' 111 section, 112 current branch (the department at login; TMSSwitchSite changes it),
    ''' 113 current TMS site (the employee's city at login), 114 city, 115 class, 1503 the object
    ''' types the right group may see (SysPrevilige.ObjTypePrv, a bit per type).
    ''' </summary>
    <Serializable()>
    Public Class SysServer
        Private ReadOnly m_oParas As New Dictionary(Of Integer, String)
        Private m_lLanguage As Integer = 0

#Region "SB: strings and numbers"
        ''' <summary>The number a value holds: 0 for Nothing, DBNull or text that is no number.</summary>
        Public Function SB_MyVal(ByVal oValue As Object) As Double
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return 0
            If TypeOf oValue Is Boolean Then Return If(CBool(oValue), 1, 0)
            If TypeOf oValue Is Date Then Return 0
            If TypeOf oValue Is String OrElse TypeOf oValue Is Char Then
                Dim s As String = CStr(oValue).Trim()
                Dim d As Double
                If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
                Return Val(s)
            End If
            Try
                Return Convert.ToDouble(oValue, Globalization.CultureInfo.InvariantCulture)
            Catch
                Return Val(oValue.ToString())
            End Try
        End Function

        ''' <summary>A value as trimmed text: "" for Nothing or DBNull.</summary>
        Public Function SB_MyTrim(ByVal oValue As Object) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            Return CStr(oValue).Trim()
        End Function

        ''' <summary>How many items strSource holds, split at strSep (an empty last item not counted).</summary>
        Public Function SB_SeperateGetCount(ByVal strSource As String, ByVal strSep As String) As Integer
            Return SB_SeperateItems(strSource, strSep).Length
        End Function

        ''' <summary>Item lIdx (from 1; 0 also reads the first, as several callers pass) of strSource split at
        ''' strSep; "" when there is none.</summary>
        Public Function SB_SeperateGetItem(ByVal strSource As String, ByVal lIdx As Integer, ByVal strSep As String) As String
            Dim a() As String = SB_SeperateItems(strSource, strSep)
            If lIdx = 0 Then lIdx = 1
            If lIdx < 1 OrElse lIdx > a.Length Then Return ""
            Return a(lIdx - 1)
        End Function

        Private Function SB_SeperateItems(ByVal strSource As String, ByVal strSep As String) As String()
            If String.IsNullOrEmpty(strSource) Then Return New String() {}
            If String.IsNullOrEmpty(strSep) Then Return New String() {strSource}
            Dim a() As String = Split(strSource, strSep, -1, CompareMethod.Text)
            If a.Length > 0 AndAlso a(a.Length - 1).Length = 0 Then ReDim Preserve a(a.Length - 2)
            Return a
        End Function

        ''' <summary>Text made safe inside a quoted SQL string: each ' doubled.</summary>
        Public Function SB_FormatSQLString(ByVal strValue As String) As String
            Return Replace(strValue & "", "'", "''")
        End Function

        ''' <summary>A filter that a request brings for a page to add to its SQL, trimmed, when it holds only
        ''' conditions " And field op value" as a query makes them (a field or number, a comparison, a number
        ''' or quoted text); a filter of any other form is refused.</summary>
        Public Function SB_CheckAttSQL(ByVal oValue As Object) As String
            Dim s As String = SB_MyTrim(oValue)
            If Not Text.RegularExpressions.Regex.IsMatch(s, "^(\s*And\s+\w+(\.\w+)*\s*(=|<>|!=|>=|<=|>|<|(Not\s+)?Like\b)\s*(N?'([^']|'')*'|-?\d+(\.\d+)?))*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("查询条件无效")
            End If
            Return s
        End Function

        ''' <summary>
        ''' The next number of strField in strTable (among the rows strWhere selects): the greatest
        ''' one with its last digits counted up by one, keeping their width; strFirst when there is
        ''' none.
        ''' </summary>
        Public Function SB_GetNextIndex(ByVal strTable As String, ByVal strField As String, Optional ByVal strWhere As String = "", Optional ByVal strFirst As String = "0001") As String
            Dim strSQL As String = "Select Max(" & strField & ") From " & strTable
            If SB_MyTrim(strWhere).Length > 0 Then strSQL &= " Where " & strWhere
            Dim oTable As DataTable = DB_ExecSelectSQLTable(strSQL, False)
            If oTable Is Nothing OrElse oTable.Rows.Count = 0 Then Return strFirst
            Dim strMax As String = SB_MyTrim(oTable.Rows(0)(0))
            If strMax.Length = 0 Then Return strFirst
            Return SB_AddStringCount(strMax, 1)
        End Function

        ''' <summary>strValue with the number at its end raised by lCount, keeping its width ("A009", 2 -> "A011").</summary>
        Public Function SB_AddStringCount(ByVal strValue As String, ByVal lCount As Integer) As String
            strValue = strValue & ""
            Dim i As Integer = strValue.Length
            Do While i > 0 AndAlso Char.IsDigit(strValue(i - 1))
                i -= 1
            Loop
            Dim strDigits As String = strValue.Substring(i)
            If strDigits.Length = 0 Then Return strValue & CStr(lCount)
            Dim dNew As Decimal = Decimal.Parse(strDigits) + lCount
            Return strValue.Substring(0, i) & dNew.ToString().PadLeft(strDigits.Length, "0"c)
        End Function

        ''' <summary>The code of a value shown as "code|name" (the text itself when it holds no "|").</summary>
        Public Function SB_GetNo(ByVal strValue As String) As String
            strValue = strValue & ""
            Dim i As Integer = strValue.IndexOf("|"c)
            If i >= 0 Then strValue = strValue.Substring(0, i)
            Return strValue.Trim()
        End Function

        ''' <summary>Base64 text decoded as UTF-8; "" when it is no Base64.</summary>
        Public Function SB_Base64Decode(ByVal strValue As String) As String
            strValue = SB_MyTrim(strValue).Replace(" ", "+")
            If strValue.Length = 0 Then Return ""
            If strValue.Length Mod 4 <> 0 Then strValue = strValue.PadRight(strValue.Length + 4 - strValue.Length Mod 4, "="c)
            Try
                Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(strValue))
            Catch ex As FormatException
                Return ""
            End Try
        End Function

        Public Function SB_GetTimeNow() As String
            Return Format(Now, "yyyy-MM-dd HH:mm:ss")
        End Function
#End Region

#Region "DB: the database"
        Friend Function DB_ConnString() As String
            Return System.Configuration.ConfigurationManager.AppSettings("ConnString")
        End Function

        Private Function DB_OpenConn() As ADODB.Connection
            Dim oConn As New ADODB.Connection
            oConn.Open(DB_ConnString())
            Return oConn
        End Function

        ''' <summary>The rows of a select, as a recordset that no longer needs the connection.</summary>
        Public Function DB_ExecSelectSQL(ByVal strSQL As String, Optional ByVal bWriteDebug As Boolean = False) As ADODB.Recordset
            If bWriteDebug Then Sys_WriteDebug("DB_ExecSelectSQL", strSQL)
            Dim rs As New ADODB.Recordset
            DB_OpenRecordset(rs, strSQL, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Return rs
        End Function

        ''' <summary>Opens rs on a select; rs keeps its rows after the connection is given back.</summary>
        Public Function DB_GetRecordSet(ByRef rs As ADODB.Recordset, ByVal strSQL As String, Optional ByVal lCursorType As Integer = ADODB.CursorTypeEnum.adOpenStatic, Optional ByVal lLockType As Integer = ADODB.LockTypeEnum.adLockReadOnly) As Boolean
            If rs Is Nothing Then rs = New ADODB.Recordset
            DB_OpenRecordset(rs, strSQL, lCursorType, lLockType)
            Return True
        End Function

        Private Sub DB_OpenRecordset(ByVal rs As ADODB.Recordset, ByVal strSQL As String, ByVal lCursorType As Integer, ByVal lLockType As Integer)
            Dim oConn As ADODB.Connection = DB_OpenConn()
            Try
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                rs.Open(strSQL, oConn, lCursorType, lLockType)
                rs.ActiveConnection = Nothing
            Finally
                oConn.Close()
            End Try
        End Sub

        ''' <summary>The rows of a select as a DataTable; Nothing when the select fails (written to the debug log).</summary>
        Public Function DB_ExecSelectSQLTable(ByVal strSQL As String, Optional ByVal bWriteDebug As Boolean = False) As DataTable
            If bWriteDebug Then Sys_WriteDebug("DB_ExecSelectSQLTable", strSQL)
            Try
                Return DB_RsToTable(DB_ExecSelectSQL(strSQL, False))
            Catch ex As Exception
                Sys_WriteDebug("DB_ExecSelectSQLTable", ex.Message & vbCrLf & strSQL)
                Return Nothing
            End Try
        End Function

        ''' <summary>Runs an insert, update or delete; False when it fails (written to the debug log).</summary>
        Public Function DB_ExecUpdateSQL(ByVal strSQL As String, Optional ByVal bWriteDebug As Boolean = False) As Boolean
            If bWriteDebug Then Sys_WriteDebug("DB_ExecUpdateSQL", strSQL)
            Dim oConn As ADODB.Connection = Nothing
            Try
                oConn = DB_OpenConn()
                oConn.Execute(strSQL)
                Return True
            Catch ex As Exception
                Sys_WriteDebug("DB_ExecUpdateSQL", ex.Message & vbCrLf & strSQL)
                Return False
            Finally
                If oConn IsNot Nothing Then oConn.Close()
            End Try
        End Function

        ''' <summary>
        ''' Runs strSQL with its ? placeholders bound to aArgs in order (a SysDBPara gives a value
        ''' with its ADO type) and returns the rows it gives back (none for a plain update). Public:
        ''' the stored server code of list buttons (SysScript) takes its values as parameters too.
        ''' </summary>
        Public Function DB_CmdTable(ByVal strSQL As String, ByVal ParamArray aArgs() As Object) As DataTable
            Dim oConn As ADODB.Connection = DB_OpenConn()
            Try
                Dim oCmd As New ADODB.Command
                oCmd.ActiveConnection = oConn
                oCmd.CommandText = strSQL
                oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                For Each oArg As Object In aArgs
                    Dim oPara As SysDBPara = TryCast(oArg, SysDBPara)
                    If oPara Is Nothing Then oPara = New SysDBPara(oArg)
                    Dim oValue As Object = If(oPara.Value Is Nothing, DBNull.Value, oPara.Value)
                    Dim lSize As Integer = 0
                    If TypeOf oValue Is String Then lSize = Math.Max(1, CStr(oValue).Length)
                    oCmd.Parameters.Append(oCmd.CreateParameter("", oPara.AdoType, ADODB.ParameterDirectionEnum.adParamInput, lSize, oValue))
                Next
                Return DB_RsToTable(oCmd.Execute())
            Finally
                oConn.Close()
            End Try
        End Function

        Private Function DB_RsToTable(ByVal rs As ADODB.Recordset) As DataTable
            Dim oTable As New DataTable
            If rs Is Nothing OrElse rs.State = ADODB.ObjectStateEnum.adStateClosed Then Return oTable
            Dim lCount As Integer = rs.Fields.Count
            Dim oRows As New List(Of Object())
            Do While Not rs.EOF
                Dim aRow(lCount - 1) As Object
                For i As Integer = 0 To lCount - 1
                    aRow(i) = rs.Fields(i).Value
                    If aRow(i) Is Nothing Then aRow(i) = DBNull.Value
                Next
                oRows.Add(aRow)
                rs.MoveNext()
            Loop
            For i As Integer = 0 To lCount - 1
                ' A column takes the type of its first value; a name met twice gets a number, as
                ' a DataAdapter does.
                Dim oType As Type = GetType(String)
                For Each aRow As Object() In oRows
                    If Not IsDBNull(aRow(i)) Then oType = aRow(i).GetType() : Exit For
                Next
                Dim strName As String = rs.Fields(i).Name, strCol As String = strName
                Dim n As Integer = 0
                Do While oTable.Columns.Contains(strCol)
                    n += 1 : strCol = strName & n
                Loop
                oTable.Columns.Add(strCol, oType)
            Next
            For Each aRow As Object() In oRows
                oTable.Rows.Add(aRow)
            Next
            oTable.AcceptChanges()
            Return oTable
        End Function

        ''' <summary>Caption lIdx in the login language (SysCaption.Caption0..4), else in language 0.</summary>
        Public Function DB_GetFieldCaption(ByVal lIdx As Integer) As String
            Dim oTable As DataTable = DB_CmdTable("Select Caption0, Caption1, Caption2, Caption3, Caption4 From SysCaption Where CaptionIndex=?", lIdx)
            If oTable.Rows.Count = 0 Then Return ""
            Dim lLang As Integer = If(m_lLanguage >= 0 AndAlso m_lLanguage <= 4, m_lLanguage, 0)
            Dim strCaption As String = SB_MyTrim(oTable.Rows(0)(lLang))
            If strCaption.Length = 0 Then strCaption = SB_MyTrim(oTable.Rows(0)(0))
            Return strCaption
        End Function

        ''' <summary>System value lIdx (SystemSet.SetValue); "" when it is not set.</summary>
        Public Function DB_GetSystemValue(ByVal lIdx As Integer) As String
            Dim oTable As DataTable = DB_CmdTable("Select SetValue From SystemSet Where SetIndex=?", lIdx)
            If oTable.Rows.Count = 0 Then Return ""
            Dim strValue As String = SB_MyTrim(oTable.Rows(0)(0))
            ' A folder of the site ("~/...", e.g. where uploaded files go) as its path on this machine.
            If strValue.StartsWith("~/") AndAlso System.Web.Hosting.HostingEnvironment.IsHosted Then
                strValue = System.Web.Hosting.HostingEnvironment.MapPath(strValue).TrimEnd("/"c) & If(strValue.EndsWith("/"), "/", "")
            End If
            Return strValue
        End Function

        ''' <summary>A value as a date; 1900-01-01 when it holds none.</summary>
        Public Function DB_MyDate(ByVal oValue As Object) As Date
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return #1/1/1900#
            If TypeOf oValue Is Date Then Return CDate(oValue)
            If IsDate(oValue) Then Return CDate(oValue)
            Return #1/1/1900#
        End Function

        ''' <summary>
        ''' The values of constant type lConstType ("v1,v2,..." in their order): the valid ones, or
        ''' all of them when bAll.
        ''' </summary>
        Public Function DB_ConstGetAll(ByVal bAll As Boolean, ByVal lConstType As Integer) As String
            Dim oTable As DataTable = DB_CmdTable("Select ConstValue From SysConst Where ConstTypeID=? And (ValidFlag=1 Or ?=1) Order By OrderIdx, ConstValue", lConstType, If(bAll, 1, 0))
            Dim aValues As New List(Of String)
            For Each oRow As DataRow In oTable.Rows
                aValues.Add(SB_MyTrim(oRow(0)))
            Next
            Return String.Join(",", aValues)
        End Function

        ''' <summary>The wording of value lValue of the constant list eType, in the login language.</summary>
        Public Function CO_ConvertToString(ByVal eType As SysConst.AllConstants, ByVal lValue As Integer) As String
            Dim oTable As DataTable = DB_CmdTable("Select Language0, Language1, Language2 From SysConst Where ConstTypeID=? And ConstValue=?", CInt(eType), lValue)
            If oTable.Rows.Count = 0 Then Return ""
            Dim strText As String = ""
            If m_lLanguage >= 0 AndAlso m_lLanguage <= 2 Then strText = SB_MyTrim(oTable.Rows(0)(m_lLanguage))
            If strText.Length = 0 Then strText = SB_MyTrim(oTable.Rows(0)(0))
            Return strText
        End Function
#End Region

#Region "LG: login"
        ''' <summary>
        ''' Signs in a valid employee (MTEmployee) whose password matches and fills the login
        ''' parameters of the session; lLanguage chooses the captions' language.
        ''' </summary>
        Public Function LG_Login(ByVal strUID As String, ByVal strPWD As String, Optional ByVal lLanguage As Integer = 0, Optional ByVal oPage As Object = Nothing, Optional ByVal strPara As String = "") As Boolean
            Dim oTable As DataTable = DB_CmdTable("Select * From MTEmployee Where EmployeeNo=? And ValidFlag=1", SB_MyTrim(strUID))
            If oTable.Rows.Count = 0 Then Return False
            Dim oEmp As DataRow = oTable.Rows(0)
            If SB_MyTrim(oEmp("Password")) <> (strPWD & "") Then Return False

            Dim lPrvID As Integer = CInt(SB_MyVal(oEmp("PreviligeID")))
            Dim oPrv As DataTable = DB_CmdTable("Select ObjTypePrv From SysPrevilige Where PreviligeID=?", lPrvID)
            m_oParas.Clear()
            m_lLanguage = lLanguage
            m_oParas(100) = SB_MyTrim(oEmp("DepartmentNo"))
            m_oParas(101) = SB_MyTrim(oEmp("EmployeeNo"))
            m_oParas(102) = SB_MyTrim(oEmp("EmployeeNameC"))
            m_oParas(103) = CStr(lLanguage)
            m_oParas(104) = CStr(lPrvID)
            m_oParas(110) = SB_MyTrim(oEmp("WareHouseNo"))
            m_oParas(111) = SB_MyTrim(oEmp("SectionNo"))
            m_oParas(112) = SB_MyTrim(oEmp("DepartmentNo"))
            m_oParas(113) = SB_MyTrim(oEmp("City"))
            m_oParas(114) = SB_MyTrim(oEmp("City"))
            m_oParas(115) = SB_MyTrim(oEmp("ClassNo"))
            m_oParas(1503) = If(oPrv.Rows.Count > 0, SB_MyTrim(oPrv.Rows(0)(0)), "0")
            Return True
        End Function

        ''' <summary>Login parameter lIdx ("" when not set, e.g. before login).</summary>
        Public Function LG_GetParaStr(ByVal lIdx As Integer) As String
            Dim strValue As String = Nothing
            If m_oParas.TryGetValue(lIdx, strValue) Then Return strValue
            Return ""
        End Function

        Public Function LG_GetParaInt(ByVal lIdx As Integer) As Integer
            Return CInt(SB_MyVal(LG_GetParaStr(lIdx)))
        End Function

        Public Sub LG_SetParaStr(ByVal lIdx As Integer, ByVal strValue As String)
            m_oParas(lIdx) = strValue & ""
        End Sub
#End Region

#Region "FL: flow numbers"
        ''' <summary>
        ''' The next number of flow-number rule lFlowNoIndex (SysFlowNo). Its parts, in the order of
        ''' FlowIndex1..10 up to the first negative one: 0..2 = ConstHead1..3, 3 = today's date as
        ''' DateFormatType says (0 yyyyMMdd, 1 yyMMdd, 2 yyyyMM, 3 yyMM, 4 yyyy, 5 yy), 4 = the
        ''' counter, FlowNoLength digits wide, 5 = the login department, 6 = the login employee,
        ''' 7 = strPara, 8 = the login warehouse. The counter goes up by StepCount (1 when not set)
        ''' and starts again when IntervalType's period (1 year, 2 month, 3 day; 0 never) has
        ''' changed since LatestDate. The rule keeps the counter and the date. "" when there is no
        ''' such rule.
        ''' </summary>
        Public Function FL_GenerateFlowNo(ByVal lFlowNoIndex As Integer, Optional ByVal strPara As String = "") As String
            For lTry As Integer = 1 To 10
                Dim oTable As DataTable = DB_CmdTable("Select * From SysFlowNo Where FlowNoIndex=?", lFlowNoIndex)
                If oTable.Rows.Count = 0 Then
                    Sys_WriteDebug("FL_GenerateFlowNo", "No flow-number rule " & lFlowNoIndex)
                    Return ""
                End If
                Dim oRule As DataRow = oTable.Rows(0)
                Dim dNow As Date = Now
                Dim lCount As Long = CLng(SB_MyVal(oRule("CurrentCount")))
                Dim lStep As Long = CLng(SB_MyVal(oRule("StepCount")))
                If lStep <= 0 Then lStep = 1
                Dim dLast As Date = DB_MyDate(oRule("LatestDate"))
                Dim bRestart As Boolean
                Select Case CInt(SB_MyVal(oRule("IntervalType")))
                    Case 1 : bRestart = dLast.Year <> dNow.Year
                    Case 2 : bRestart = dLast.Year <> dNow.Year OrElse dLast.Month <> dNow.Month
                    Case 3 : bRestart = dLast.Date <> dNow.Date
                    Case Else : bRestart = False
                End Select
                Dim lNew As Long = If(bRestart, lStep, lCount + lStep)
                ' Only the reader of the count it raises wins; another session's number makes this one read again.
                Dim oDone As DataTable = DB_CmdTable("Update SysFlowNo Set CurrentCount=?, LatestDate=? Where FlowNoIndex=? And CurrentCount=? Returning FlowNoIndex",
                                                     New SysDBPara(lNew, ADODB.DataTypeEnum.adBigInt), New SysDBPara(dNow, ADODB.DataTypeEnum.adDBTimeStamp), lFlowNoIndex, New SysDBPara(lCount, ADODB.DataTypeEnum.adBigInt))
                If oDone.Rows.Count > 0 Then Return FL_MakeNo(oRule, dNow, lNew, strPara)
            Next
            Sys_WriteDebug("FL_GenerateFlowNo", "Flow-number rule " & lFlowNoIndex & " is busy")
            Return ""
        End Function

        Private Function FL_MakeNo(ByVal oRule As DataRow, ByVal dNow As Date, ByVal lCount As Long, ByVal strPara As String) As String
            Dim aDateFormat() As String = {"yyyyMMdd", "yyMMdd", "yyyyMM", "yyMM", "yyyy", "yy"}
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 1 To 10
                Dim lPart As Integer = CInt(SB_MyVal(oRule("FlowIndex" & i)))
                If lPart < 0 Then Exit For
                Select Case lPart
                    Case 0, 1, 2 : sb.Append(SB_MyTrim(oRule("ConstHead" & (lPart + 1))))
                    Case 3
                        Dim lFormat As Integer = CInt(SB_MyVal(oRule("DateFormatType")))
                        If lFormat < 0 OrElse lFormat >= aDateFormat.Length Then lFormat = 0
                        sb.Append(Format(dNow, aDateFormat(lFormat)))
                    Case 4 : sb.Append(lCount.ToString().PadLeft(CInt(SB_MyVal(oRule("FlowNoLength"))), "0"c))
                    Case 5 : sb.Append(LG_GetParaStr(SysConst.SysParaID_Br))
                    Case 6 : sb.Append(LG_GetParaStr(SysConst.SysParaID_Emp))
                    Case 7 : sb.Append(strPara & "")
                    Case 8 : sb.Append(LG_GetParaStr(SysConst.SysParaID_Cd))
                End Select
            Next
            Return sb.ToString()
        End Function
#End Region

#Region "MT: maintain types"
        ''' <summary>Of maintain type lType (SysMaintainType): 0 its table, 1 its key field, 2 its name field.</summary>
        Public Function MT_GetMaintainFieldName(ByVal lType As Integer, ByVal lIdx As Integer) As String
            Dim oType As DataRow = MT_GetType(lType)
            If oType Is Nothing Then Return ""
            Select Case lIdx
                Case 0 : Return SB_MyTrim(oType("TableName"))
                Case 1 : Return SB_MyTrim(oType("KeyField"))
                Case 2 : Return SB_MyTrim(oType("NameField"))
            End Select
            Return ""
        End Function

        ''' <summary>The name of record strKey of maintain type lType; "" when there is none.</summary>
        Public Function MT_GetFieldContent(ByVal lType As Integer, ByVal strKey As String) As String
            Dim oType As DataRow = MT_GetType(lType)
            If oType Is Nothing Then Return ""
            Dim oTable As DataTable = DB_CmdTable("Select " & SB_MyTrim(oType("NameField")) & " From " & SB_MyTrim(oType("TableName")) &
                                                  " Where " & SB_MyTrim(oType("KeyField")) & "=?", strKey & "")
            If oTable.Rows.Count = 0 Then Return ""
            Return SB_MyTrim(oTable.Rows(0)(0))
        End Function

        ''' <summary>
        ''' The next key under strFatherKey in maintain type lType: the father's key followed by
        ''' ChildKeyLength digits, one above the greatest such key ("...001" for the first).
        ''' strWhere narrows the keys counted.
        ''' </summary>
        Public Function MT_GetChildKey(ByVal lType As Integer, ByVal strFatherKey As String, Optional ByVal strWhere As String = "") As String
            Dim oType As DataRow = MT_GetType(lType)
            If oType Is Nothing Then Return ""
            strFatherKey = SB_MyTrim(strFatherKey)
            Dim lLen As Integer = CInt(SB_MyVal(oType("ChildKeyLength")))
            If lLen <= 0 Then lLen = 3
            Dim strKeyField As String = SB_MyTrim(oType("KeyField"))
            Dim strSQL As String = "Select Max(" & strKeyField & ") From " & SB_MyTrim(oType("TableName")) &
                " Where " & strKeyField & " Like ? And Length(" & strKeyField & ")=?"
            If SB_MyTrim(strWhere).Length > 0 Then strSQL &= " And (" & strWhere & ")"
            Dim oTable As DataTable = DB_CmdTable(strSQL, strFatherKey.Replace("\", "\\").Replace("%", "\%").Replace("_", "\_") & "%", strFatherKey.Length + lLen)
            Dim strMax As String = ""
            If oTable.Rows.Count > 0 Then strMax = SB_MyTrim(oTable.Rows(0)(0))
            If strMax.Length = 0 Then Return strFatherKey & "1".PadLeft(lLen, "0"c)
            Return SB_AddStringCount(strMax, 1)
        End Function

        Private Function MT_GetType(ByVal lType As Integer) As DataRow
            Dim oTable As DataTable = DB_CmdTable("Select * From SysMaintainType Where MaintainType=?", lType)
            If oTable.Rows.Count = 0 Then Return Nothing
            Return oTable.Rows(0)
        End Function
#End Region

#Region "CK, PV: input checks and rights"
        ''' <summary>
        ''' The script of input check lInputChkIdx (SysInputChk): a function SysChkFormInput() that
        ''' alerts and returns false at the first control that fails its check (ChkType 1 must be
        ''' filled, 2 a number, 3 a date, 4 at most ChkPara characters), else returns true. It starts on
        ''' a line of its own: a page's block registered before it may end without a ';'.
        ''' </summary>
        Public Function CK_GetFormInputChk(ByVal lInputChkIdx As Integer) As String
            Dim oTable As DataTable = DB_CmdTable("Select * From SysInputChk Where InputChkIdx=? And ValidFlag=1 Order By OrderIdx, InputChkID", lInputChkIdx)
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine()
            sb.AppendLine("function SysChkCtl(s){return document.getElementById(s)||document.getElementsByName(s)[0];}")
            sb.AppendLine("function SysChkFormInput(){var o,v;")
            For Each oRow As DataRow In oTable.Rows
                Dim strMsg As String = ""
                If SB_MyVal(oRow("CaptionIndex")) > 0 Then strMsg = DB_GetFieldCaption(CInt(SB_MyVal(oRow("CaptionIndex"))))
                If strMsg.Length = 0 Then strMsg = SB_MyTrim(oRow("ChkNote"))
                Dim strFail As String
                Select Case CInt(SB_MyVal(oRow("ChkType")))
                    Case 1 : strFail = "v==''"
                    Case 2 : strFail = "v!=''&&isNaN(Number(v))"
                    Case 3 : strFail = "v!=''&&isNaN(Date.parse(v.replace(/-/g,'/')))"
                    Case 4 : strFail = "v.length>" & CInt(SB_MyVal(oRow("ChkPara")))
                    Case Else : Continue For
                End Select
                sb.AppendLine("o=SysChkCtl(" & HttpUtility.JavaScriptStringEncode(SB_MyTrim(oRow("CtlName")), True) & ");" &
                              "if(o){v=(o.value||'').replace(/^\s+|\s+$/g,'');if(" & strFail & "){alert(" &
                              HttpUtility.JavaScriptStringEncode(strMsg, True) & ");try{o.focus();}catch(e){}return false;}}")
            Next
            sb.AppendLine("return true;}")
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The condition the login's right group adds to the SQL of form lPrvFormIdx
        ''' (SysPreviligeForm.AttSQL), with @CurrDate@, @CurrUser@, @CurrDep@, @CurrWH@,
        ''' @CurrSection@, @CurrCity@, @CurrClassNo@, @CurrTMSSiteNo@, @CurrPrvID@ and @DateAdd@(n)
        ''' replaced by the login's values; "" for a group that holds every right.
        ''' </summary>
        Public Function PV_GetFormAttSQL(ByVal lPrvFormIdx As Integer) As String
            Dim lPrvID As Integer = LG_GetParaInt(104)
            Dim oPrv As DataTable = DB_CmdTable("Select AllPrvFlag From SysPrevilige Where PreviligeID=?", lPrvID)
            If oPrv.Rows.Count > 0 AndAlso SB_MyVal(oPrv.Rows(0)(0)) = 1 Then Return ""
            Dim oTable As DataTable = DB_CmdTable("Select AttSQL From SysPreviligeForm Where PreviligeID=? And PrvFormIdx=?", lPrvID, lPrvFormIdx)
            If oTable.Rows.Count = 0 Then Return ""
            Dim strSQL As String = SB_MyTrim(oTable.Rows(0)(0))
            strSQL = Regex.Replace(strSQL, "@DateAdd@\(\s*(-?\d+)\s*\)", Function(m) Format(Today.AddDays(CInt(m.Groups(1).Value)), "yyyy-MM-dd"), RegexOptions.IgnoreCase)
            Dim aMacros(,) As String = {{"@CurrDate@", Format(Today, "yyyy-MM-dd")}, {"@CurrUser@", LG_GetParaStr(101)},
                                         {"@CurrDep@", LG_GetParaStr(100)}, {"@CurrWH@", LG_GetParaStr(110)},
                                         {"@CurrSection@", LG_GetParaStr(111)}, {"@CurrCity@", LG_GetParaStr(114)},
                                         {"@CurrClassNo@", LG_GetParaStr(115)}, {"@CurrTMSSiteNo@", LG_GetParaStr(113)},
                                         {"@CurrPrvID@", LG_GetParaStr(104)}}
            For i As Integer = 0 To aMacros.GetUpperBound(0)
                strSQL = Replace(strSQL, aMacros(i, 0), SB_FormatSQLString(aMacros(i, 1)), 1, -1, CompareMethod.Text)
            Next
            Return strSQL
        End Function
#End Region

#Region "Sys"
        ''' <summary>Writes a line to the debug log (SysDebugLog); never fails the caller.</summary>
        Public Sub Sys_WriteDebug(ByVal strTitle As String, ByVal strText As String)
            Try
                DB_CmdTable("Insert Into SysDebugLog (LogDate, EmployeeNo, DebugTitle, DebugText) Values (?, ?, ?, ?)",
                            New SysDBPara(Now, ADODB.DataTypeEnum.adDBTimeStamp), LG_GetParaStr(SysConst.SysParaID_Emp), strTitle & "", strText & "")
            Catch
            End Try
        End Sub

        ''' <summary>The database's connection string for ODBC (psqlODBC), made from appSettings "ConnString".</summary>
        Public Function Sys_ConnString(ByVal lIdx As Integer) As String
            Dim b As New System.Data.Common.DbConnectionStringBuilder
            b.ConnectionString = DB_ConnString()
            Dim fGet = Function(strKey As String, strDefault As String) If(b.ContainsKey(strKey), CStr(b(strKey)), strDefault)
            Return "Driver={PostgreSQL Unicode};Server=" & fGet("Host", "127.0.0.1") & ";Port=" & fGet("Port", "5432") &
                ";Database=" & fGet("Database", "") & ";Uid=" & fGet("Username", "") & ";Pwd=" & fGet("Password", "") & ";"
        End Function
#End Region
    End Class

    ''' <summary>A value for a ? placeholder with the ADO type it goes as.</summary>
    Friend Class SysDBPara
        Public ReadOnly Value As Object
        Public ReadOnly AdoType As Integer

        Public Sub New(ByVal oValue As Object, ByVal lAdoType As Integer)
            Value = oValue
            AdoType = lAdoType
        End Sub

        ' The ADO type a value of each .NET type goes as; any other type goes as text.
        Private Shared ReadOnly s_oAdoTypes As New Dictionary(Of Type, Integer) From {
            {GetType(Integer), ADODB.DataTypeEnum.adInteger}, {GetType(Short), ADODB.DataTypeEnum.adSmallInt}, {GetType(Byte), ADODB.DataTypeEnum.adSmallInt},
            {GetType(Long), ADODB.DataTypeEnum.adBigInt}, {GetType(Double), ADODB.DataTypeEnum.adDouble}, {GetType(Single), ADODB.DataTypeEnum.adSingle},
            {GetType(Decimal), ADODB.DataTypeEnum.adDecimal}, {GetType(Boolean), ADODB.DataTypeEnum.adBoolean}, {GetType(Date), ADODB.DataTypeEnum.adDBTimeStamp}}

        Public Sub New(ByVal oValue As Object)
            Value = oValue
            Dim lType As Integer = ADODB.DataTypeEnum.adVarWChar
            If TypeOf oValue Is [Enum] Then
                Value = Convert.ToInt32(oValue)
                lType = ADODB.DataTypeEnum.adInteger
            ElseIf oValue IsNot Nothing AndAlso s_oAdoTypes.ContainsKey(oValue.GetType()) Then
                lType = s_oAdoTypes(oValue.GetType())
            End If
            AdoType = lType
        End Sub
    End Class
End Namespace
