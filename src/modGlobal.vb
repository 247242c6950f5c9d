''' <summary>Helpers the pages call as modGlobal.X.</summary>
Public Module modGlobal
    ''' <summary>System values (SystemSet.SetIndex) by name: the company's number, the folder of uploaded files.</summary>
    Public Enum SysKey
        Sys_CompanyNo = 10000001
        PATH_OrderPic = 10210
    End Enum

    ''' <summary>Login parameters (SysServer.LG_GetParaStr) by name: 101 the employee.</summary>
    Public Enum LG_ParaKey
        para_Sys_UserNo = 101
    End Enum

    ''' <summary>Login parameters (SysServer.LG_GetParaStr) by name, as the order pages name them: 100 the department, 101 the employee.</summary>
    Public Enum LoginPara
        loginDeptNo = 100
        loginPersonNo = 101
        BelongDepNo = 100
        UserNo = 101
    End Enum

    ''' <summary>The DoNewUpdate flags report lists take by default (none: a report adds and changes nothing).</summary>
    Public G_DoNewUpdate As Integer = 0
    ''' <summary>A form's ViewState("VS_ObjStatus"): new (0) when unset.</summary>
    Public Function G_GetFormObjStatus(ByVal oStatus As Object) As AWSysBase.SysConst.SysObjStatusConstants
        Return CType(CInt(Val(oStatus & "")), AWSysBase.SysConst.SysObjStatusConstants)
    End Function

    ''' <summary>A form's ViewState("VS_IDKey") as text.</summary>
    Public Function G_GetFormIDKeyStr(ByVal oKey As Object) As String
        Return Trim(oKey & "")
    End Function

    ''' <summary>The handheld login type an employee last signed in with (MTEmployee.LoginType).</summary>
    Public Function GetLoginType(ByVal oService As AWSysBase.SysServer, ByVal strUID As String) As Integer
        If String.IsNullOrEmpty(strUID) Then Return 0
        Dim oTable As DataTable = oService.DB_CmdTable("Select LoginType From MTEmployee Where EmployeeNo=?", strUID)
        If oTable.Rows.Count = 0 Then Return 0
        Return CInt(oService.SB_MyVal(oTable.Rows(0)(0)))
    End Function

    ''' <summary>scheme://host[:port] and the application path of a request, without a trailing slash.</summary>
    Public Function HandleGetURLBase(ByVal oService As AWSysBase.SysServer, ByVal strAbsoluteUri As String) As String
        Return New Uri(strAbsoluteUri).GetLeftPart(UriPartial.Authority) & HttpContext.Current.Request.ApplicationPath.TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' Copies the records of rs into dt, field by field in order (bAppend keeps the rows dt holds).
    ''' The columns named in strConstCols (comma list) show the caption of their value in constant
    ''' type lConstType instead.
    ''' </summary>
    Public Sub MakeRsToTableAndCvtConst(ByVal oService As AWSysBase.SysServer, ByVal dt As DataTable, ByVal rs As ADODB.Recordset, ByVal strConstCols As String, ByVal lConstType As Integer, ByVal bAppend As Boolean)
        If Not bAppend Then dt.Rows.Clear()
        Dim aConst As New List(Of String)(strConstCols.Split(","c).Select(Function(x) x.Trim().ToLower()).Where(Function(x) x.Length > 0))
        Do While Not rs.EOF
            Dim oRow As DataRow = dt.NewRow()
            For i As Integer = 0 To Math.Min(dt.Columns.Count, rs.Fields.Count) - 1
                Dim oVal As Object = rs.Fields(i).Value
                If aConst.Contains(dt.Columns(i).ColumnName.ToLower()) Then
                    Dim oName As DataTable = oService.DB_CmdTable("Select Language0 From SysConst Where ConstTypeID=? And ConstValue=?", lConstType, CInt(oService.SB_MyVal(oVal)))
                    oVal = If(oName.Rows.Count > 0, oName.Rows(0)(0), oVal)
                End If
                oRow(i) = If(IsDBNull(oVal) OrElse oVal Is Nothing, DBNull.Value, oVal)
            Next
            dt.Rows.Add(oRow)
            rs.MoveNext()
        Loop
    End Sub
End Module
