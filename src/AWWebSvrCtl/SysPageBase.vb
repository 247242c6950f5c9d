Imports AWWebSvrCtl.CustomControls

Namespace Global.AWWebSvrCtl
    ''' <summary>
    ''' Base of every page: the session's SysServer (G_objService), the keys of the request
    ''' (MainKey, FatherKey, KeyNo), the login check, the message shown at the end of the page,
    ''' form locking and the privilege checks.
    ''' </summary>
    Public Class SysPageBase
        Inherits System.Web.UI.Page

        Public G_objService As AWSysBase.SysServer
        ''' <summary>MainKey of the request (or the key PageAfterSaveInit set).</summary>
        Public m_lKeyID As Integer
        ''' <summary>FatherKey of the request.</summary>
        Public m_lFatherID As Integer
        ''' <summary>KeyNo of the request (a record's code).</summary>
        Public m_strKeyNo As String = ""
        ''' <summary>Shown to the user at the end of the page when not empty.</summary>
        Public m_strErrorMsg As String = ""
        ''' <summary>A page that clears this in Init is served without a login.</summary>
        Public m_bCheckLogin As Boolean = True
        ''' <summary>The input-check rule of the page (SysInputChk id).</summary>
        Public m_lInputChkIdx As Integer
        ''' <summary>The operator rights the last PageChkPrvForm found (PrvFormOperatorConstants bits).</summary>
        Public m_lPrvValue As Integer

        Private Const SESSION_SERVICE As String = "G_objService"

        ''' <summary>The session's SysServer, made on first use.</summary>
        Public Shared Function SessionService(ByVal oContext As System.Web.HttpContext) As AWSysBase.SysServer
            If oContext Is Nothing OrElse oContext.Session Is Nothing Then Return Nothing
            Dim oSvc As AWSysBase.SysServer = TryCast(oContext.Session(SESSION_SERVICE), AWSysBase.SysServer)
            If oSvc Is Nothing Then
                oSvc = New AWSysBase.SysServer
                oContext.Session(SESSION_SERVICE) = oSvc
            End If
            Return oSvc
        End Function

        ' Set up in PreInit: a few pages override OnInit without calling the base.
        Protected Overrides Sub OnPreInit(ByVal e As EventArgs)
            G_objService = SessionService(Context)
            m_lKeyID = KeyInt(Request("MainKey"))
            m_lFatherID = KeyInt(Request("FatherKey"))
            m_strKeyNo = Trim(Request("KeyNo") & "")
            MyBase.OnPreInit(e)
        End Sub

        Protected Overrides Sub OnPreLoad(ByVal e As EventArgs)
            ' Init handlers of the page may have cleared m_bCheckLogin, so the check follows Init.
            If m_bCheckLogin AndAlso Not IsLoggedIn() Then
                Response.Redirect(LoginUrl() & "?ReturnUrl=" & Server.UrlEncode(Request.RawUrl), True)
            End If
            MyBase.OnPreLoad(e)
        End Sub

        ''' <summary>A key as a number: 0 for a text key ("D01", "E12345" would read as an exponent).</summary>
        Private Shared Function KeyInt(ByVal oKey As Object) As Integer
            Dim dKey As Double = Val(oKey & "")
            If Not (Math.Abs(dKey) <= Integer.MaxValue) Then Return 0
            Return CInt(dKey)
        End Function

        Private Function LoginUrl() As String
            Return ResolveUrl("~/Login.aspx")
        End Function

        Protected Function IsLoggedIn() As Boolean
            If G_objService Is Nothing Then Return False
            Return G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp) <> ""
        End Function

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' The input checks of the page (SysInputChk) as the script function SysChkFormInput().
            If m_lInputChkIdx > 0 AndAlso G_objService IsNot Nothing Then
                ClientScript.RegisterClientScriptBlock(GetType(SysPageBase), "SysInputChk", G_objService.CK_GetFormInputChk(m_lInputChkIdx), True)
            End If
        End Sub

        Protected Overrides Sub OnPreRenderComplete(ByVal e As EventArgs)
            MyBase.OnPreRenderComplete(e)
            ' A message of a request that PageAfterSaveInit sends on to the saved record shows there
            ' (Mono clears IsRequestBeingRedirected when Redirect returns; the location stays).
            If Response.IsRequestBeingRedirected OrElse Not String.IsNullOrEmpty(Response.RedirectLocation) Then
                If Not String.IsNullOrEmpty(m_strErrorMsg) AndAlso Session IsNot Nothing Then Session("SysErrorMsg") = m_strErrorMsg
                Return
            End If
            If Session IsNot Nothing AndAlso Session("SysErrorMsg") IsNot Nothing Then
                m_strErrorMsg = CStr(Session("SysErrorMsg")) & If(String.IsNullOrEmpty(m_strErrorMsg), "", vbLf & m_strErrorMsg)
                Session.Remove("SysErrorMsg")
            End If
            If String.IsNullOrEmpty(m_strErrorMsg) Then Return
            Dim strHtml As String = "<div id=""SysErrorMsg"" class=""SysErrorMsg"" style=""color:red"">" &
                System.Web.HttpUtility.HtmlEncode(m_strErrorMsg) & "</div>" &
                "<script type=""text/javascript"">alert(" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg, True) & ");</script>"
            ' At the end of the form (a form holding <%= %> blocks takes no added control).
            ClientScript.RegisterStartupScript(GetType(SysPageBase), "SysErrorMsg", strHtml, False)
        End Sub

        ''' <summary>
        ''' After a new record is saved: the page opens again on that record (MainKey, a text key as
        ''' it is), so it shows the record as stored and saves it from now on. strPara holds the
        ''' address parameters the record page needs as well ("&amp;MTType=5", "MainNo=1").
        ''' </summary>
        Public Sub PageAfterSaveInit(ByVal lKey As Object, Optional ByVal strPara As String = "", Optional ByVal lStatus As Object = Nothing)
            m_lKeyID = KeyInt(lKey)
            Dim strKey As String = Trim(lKey & "")
            Dim oPara As NameValueCollection = HttpUtility.ParseQueryString(strPara & "")
            Dim strQuery As String = ""
            For Each strName As String In Request.QueryString.AllKeys
                If strName Is Nothing OrElse String.Compare(strName, "MainKey", True) = 0 OrElse oPara(strName) IsNot Nothing Then Continue For
                strQuery &= "&" & Server.UrlEncode(strName) & "=" & Server.UrlEncode(Request.QueryString(strName))
            Next
            For Each strName As String In oPara.AllKeys
                If strName IsNot Nothing Then strQuery &= "&" & Server.UrlEncode(strName) & "=" & Server.UrlEncode(oPara(strName))
            Next
            Response.Redirect(System.IO.Path.GetFileName(Request.Path) & "?MainKey=" & Server.UrlEncode(strKey) & strQuery, False)
        End Sub

        ''' <summary>Locks every custom control and disables the buttons of the page.</summary>
        Public Sub PageLockForm()
            SetLockAll(Me, True)
        End Sub

        Public Sub PageUnLockForm()
            SetLockAll(Me, False)
        End Sub

        Public Sub PageLockCtrl(ByVal oCtl As Object)
            SetLock(oCtl, True)
        End Sub

        Public Sub PageUnLockCtrl(ByVal oCtl As Object)
            SetLock(oCtl, False)
        End Sub

        Public Sub UnLockControl(ByVal oCtl As Object)
            SetLock(oCtl, False)
        End Sub

        Private Sub SetLockAll(ByVal oParent As Control, ByVal bLock As Boolean)
            For Each oCtl As Control In oParent.Controls
                If TypeOf oCtl Is ICtlLock OrElse TypeOf oCtl Is HtmlInputButton OrElse TypeOf oCtl Is HtmlButton OrElse TypeOf oCtl Is Button Then
                    SetLock(oCtl, bLock)
                End If
                If oCtl.HasControls() Then SetLockAll(oCtl, bLock)
            Next
        End Sub

        Private Sub SetLock(ByVal oCtl As Object, ByVal bLock As Boolean)
            If TypeOf oCtl Is ICtlLock Then
                CType(oCtl, ICtlLock).Locked = bLock
            ElseIf TypeOf oCtl Is HtmlControl Then
                CType(oCtl, HtmlControl).Disabled = bLock
            ElseIf TypeOf oCtl Is WebControl Then
                CType(oCtl, WebControl).Enabled = Not bLock
            End If
        End Sub

        ''' <summary>
        ''' The login's right on form lFormIdx (SysPreviligeForm.PrvValue of the right group; 0 = all
        ''' the form offers, 1 = view only; a right group with AllPrvFlag, or form 0, has all).
        ''' Without the right the page is locked and says so; view only locks the page. The list
        ''' and query given show nothing without the right. Sets and returns m_lPrvValue (-1 = none).
        ''' </summary>
        Public Function PageChkPrvForm(ByVal lFormIdx As Integer, Optional ByVal oQuery As Object = Nothing, Optional ByVal oList As Object = Nothing) As Integer
            m_lPrvValue = CtlPrv.FormPrvValue(G_objService, lFormIdx)
            If m_lPrvValue < 0 Then
                m_strErrorMsg = "没有权限!"
                PageLockForm()
                If TypeOf oList Is CtlListView Then CType(oList, CtlListView).Running = False
            ElseIf m_lPrvValue = 1 Then
                PageLockForm()
            End If
            Return m_lPrvValue
        End Function

        ''' <summary>
        ''' The login's right on object type lObjIdx (SysPreviligeObject.PrvOperator of the right
        ''' group, a bit per operation; type 0 and a group with AllPrvFlag have all, -1). Without a
        ''' right on the type the page is locked and says so; with no operation allowed it is locked.
        ''' Returns the operator bits.
        ''' </summary>
        Public Function PageChkPrvObject(ByVal lObjIdx As Integer, ByVal oObject As Object) As Integer
            Dim lOperator As Integer = CtlPrv.ObjectPrvOperator(G_objService, lObjIdx)
            If lOperator = 0 Then
                PageLockForm()
            ElseIf lOperator < -1 Then
                m_strErrorMsg = "没有权限!"
                PageLockForm()
            End If
            Return lOperator
        End Function

        ''' <summary>The value of a form's ViewState("VS_ObjStatus"), 0 when unset.</summary>
        Public Function G_GetFormObjStatus(ByVal oStatus As Object) As Integer
            Return Global.ObneNia.modGlobal.G_GetFormObjStatus(oStatus)
        End Function

        Public Function G_GetFormIDKeyInt(ByVal oKey As Object) As Integer
            Return CInt(Val(oKey & ""))
        End Function

        Public Function G_GetFormIDKeyStr(ByVal oKey As Object) As String
            Return Global.ObneNia.modGlobal.G_GetFormIDKeyStr(oKey)
        End Function

        ''' <summary>The flags of lButtons without those of lExcept.</summary>
        Public Function PrvButtonExcept(ByVal lButtons As Integer, ByVal lExcept As Integer) As Integer
            Return lButtons And Not lExcept
        End Function

        ''' <summary>True when lValue holds every flag of lFlag.</summary>
        Public Function PrvButtonEqual(ByVal lValue As Integer, ByVal lFlag As Integer) As Boolean
            Return (lValue And lFlag) = lFlag
        End Function

        ''' <summary>scheme://host[:port] and the application path, without a trailing slash.</summary>
        Public Function HandleGetURLBase(ByVal oService As AWSysBase.SysServer, ByVal strAbsoluteUri As String) As String
            Return Global.ObneNia.modGlobal.HandleGetURLBase(oService, strAbsoluteUri)
        End Function

        ''' <summary>The handheld login type an employee last signed in with (MTEmployee.LoginType).</summary>
        Public Function GetLoginType(ByVal oService As AWSysBase.SysServer, ByVal strUID As String) As Integer
            Return Global.ObneNia.modGlobal.GetLoginType(oService, strUID)
        End Function
    End Class
End Namespace
