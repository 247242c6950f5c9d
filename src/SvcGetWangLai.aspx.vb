Imports AWSysBase
Imports Tatium.AWFinMain
Imports System
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.RegularExpressions
Imports System.Web.UI.Control
Imports ADODB
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports EntityClass
Imports [Lib].Helper
Imports AWSysPrevlige
Imports System.Math
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.Web.UI
Imports AWSysPrint
Imports Tatium.SysInterface

''' <summary>
''' 功能描述: 供应自动补足功能;<BR></BR>
''' </summary>
Partial Public Class SvcGetWangLai
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Sets the base page's m_bCheckLogin flag during Init, before Page_Load runs.
    ''' </summary>
    Private Sub SvcGetWangLai_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = True
    End Sub

    ''' <summary>
    ''' 功能描述:根据所输入的值，渲染下拉框;<BR></BR>
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sqlstr As String
        Dim strval As String
        Dim ltype As Integer
        Dim dt As DataTable


        ' q is the search text; apostrophes are doubled so it stays inside the quoted LIKE
        ' patterns.
        strval = G_objService.SB_MyTrim(Request("q"))
        strval = Replace(strval, "'", "''")
        ' CInt throws on an empty or non-numeric Type.
        ltype = CInt(G_objService.SB_MyTrim(Request("Type")))
        sqlstr = ""
        ' Type selects the table: 1 objects (names with apostrophes excluded), 2 fin items passing
        ' dbo.Fun_FMSFinItem with their flag columns, 3 sections, 4 profit centers, 5 employees.
        ' Each returns at most 10 rows with ValidFlag=1 whose code or name contains q.
        If ltype = 1 Then
            sqlstr = "select top 10 ObjectNo,ObjectNameC from MTObject where ValidFlag=1 and ObjectNameC  not like '%''%' and (ObjectNo like '%" + strval + "%' or ObjectNameC  like '%" + strval + "%')"
        ElseIf ltype = 2 Then
            sqlstr = "select top 10 FinItemNo ,FinItemNameC,FinItemDiffCurFlag,FinItemDepartmentFlag,FinItemSessionFlag,FinItemUserFlag,FinItemCostCenterFlag,FinItemObjectFlag,FinItemProjectFlag from mtfinitem where ValidFlag=1 and  dbo.Fun_FMSFinItem(FinItemNo)=1 and (FinItemNo like '%" + strval + "%' or FinItemNameC  like '%" + strval + "%')"
        ElseIf ltype = 3 Then
            sqlstr = " select top 10 SectionNo,SectionNameC from MTSection where ValidFlag=1  and (SectionNo like '%" + strval + "%' or SectionNameC  like '%" + strval + "%')"
        ElseIf ltype = 4 Then
            sqlstr = "select top 10 ProfitCenterNo,ProfitCenterNameC from MTProfitCenter where ValidFlag=1 and (ProfitCenterNo like '%" + strval + "%' or ProfitCenterNameC  like '%" + strval + "%')"
        ElseIf ltype = 5 Then
            sqlstr = "select top 10 EmployeeNo,EmployeeNameC from MTEmployee where ValidFlag=1 and (EmployeeNo like '%" + strval + "%' or EmployeeNameC  like '%" + strval + "%')"
        End If
        dt = G_objService.DB_ExecSelectSQLTable(sqlstr, False)

        ' Writes the table as a JSON array of row objects; Response.End then stops the page so
        ' nothing else is written to the response.
        Me.Response.Write(JsonConvert.SerializeObject(dt))
        Me.Response.End()

    End Sub


End Class
