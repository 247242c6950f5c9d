Imports AWSysBase
Imports AWWebSvrCtl
Imports System.IO
Imports System.Text
Imports Tatium.SysInterface
Imports Tatium.AWSysPrevlige

Public Class SysApi
    Inherits AWWebSvrCtl.SysPageBase
#Region " Web 窗体设计器生成的代码 "

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

#End Region
    ''' <summary>
    ''' Sets the login-check flag to False for this page. The UTF-8 request encoding is set in Init
    ''' so that form and query values are decoded that way before Page_Load reads them.
    ''' </summary>
    Private Sub SysAllApi_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        m_bCheckLogin = False
        Request.ContentEncoding = System.Text.Encoding.UTF8
    End Sub
    ''' <summary>
    ''' Page_Load fills an EDIReceive from the request parameters and the raw body, then hands it to
    ''' EDIInterface.EDIExecMethod. The reply is whatever MakeResult_Api produces, with 1 passed on
    ''' success and 0 on failure.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim oIn As EDIReceive = New EDIReceive
        oIn.SetService(G_objService)

        oIn.Method = G_objService.SB_MyTrim(Request("Method"))
        ' Records the caller's address with the request.
        oIn.Note = "IP:" & Request.UserHostAddress

        '从Stream取出数据
        Dim sr As StreamReader = New StreamReader(Request.InputStream, System.Text.Encoding.GetEncoding("UTF-8"))
        ' The whole body is read as UTF-8 text. An empty body leaves DataContent as EDIReceive set
        ' it.
        Dim sRead As String = sr.ReadToEnd()
        If sRead <> "" Then
            oIn.DataContent = sRead
        End If

        If G_objService.SB_MyTrim(Request("OpenID")) <> "" Then
            oIn.MainKey = G_objService.SB_MyTrim(Request("OpenID"))
        End If
        If G_objService.SB_MyTrim(Request("ObjectNo")) <> "" Then
            oIn.FlowNo = G_objService.SB_MyTrim(Request("ObjectNo"))
        End If

        Dim oResult As EDIResult = New EDIResult
        ' Without a Method value nothing is dispatched. Instead the call is logged through
        ' MakeEDIResult, along with the body and caller address, and an error with code "001" is
        ' returned.
        If oIn.Method.Length > 0 Then
            Dim oInterface As EDIInterface = New EDIInterface
            oInterface.SetService(G_objService)
            Dim strRet As String = ""
            ' EDIExecMethod fills oResult, and its return value chooses the argument passed to
            ' MakeResult_Api.
            Dim bRet As Boolean = oInterface.EDIExecMethod(oIn, oResult)
            If bRet Then
                strRet = oResult.MakeResult_Api(1)
                Response.Write(strRet)
                Response.End()
            Else
                strRet = oResult.MakeResult_Api(0)
                Response.Write(strRet)
                Response.End()
            End If
        Else
            Dim oOpMain As SysEDIOpMain
            oOpMain = New SysEDIOpMain
            oOpMain.SetService(G_objService)
            oOpMain.MakeEDIResult(100, True, 0, "SysAllApi的Method参数不能为空！", -1, -1, "", oIn.DataContent, "", "IP:" & Request.UserHostAddress, 0)
            oResult.OK = False
            oResult.ErrorCode = "001"
            oResult.ErrorMessage = "Method参数不能为空"

            Response.Write(oResult.MakeResult_Api(0))
            Response.End()
        End If
    End Sub
End Class
