' Edits one customer record through a business object bound to the page's form controls. On the
' first request the record is loaded by the base page's key and copied into the controls; when the
' key is zero or less, the unloaded object's values are shown instead. On save, the control values
' are copied back into the object and written to the database. Failures are kept in m_strErrorMsg
' rather than thrown.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWWebSvrCtl
Imports Tatium.AWSysPrevlige
Imports AWSysBase.SysConst


Public Class WXMTCustomerRec
    Inherits SysPageBase
    ''' <summary>
    ''' Created anew for each request, so each save must reload the record before applying form
    ''' values.
    ''' </summary>
    Public oWXMTCustomer As New Tatium.AWSysPrevlige.WXMTCustomer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service must be set before any LoadFromDB or SaveToDB; Load runs before the save
        ' click handler, so this covers both.
        oWXMTCustomer.SetService(G_objService)

        ' Only on the first request; on postback the controls keep the user's posted edits, which
        ' refilling would overwrite.
        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oWXMTCustomer.LoadFromDB(m_lKeyID) = False Then
                    m_strErrorMsg = "Load Data Error!" & oWXMTCustomer.ErrorMessage
                    Response.Write(oWXMTCustomer.ErrorMessage)
                Else
                    ShowFrObj()
                End If
            Else
                ShowFrObj()
            End If
        End If

        ' Captions are looked up by numeric ID on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        Call PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' The existing row is loaded first so the save updates it with the form values laid
            ' over it.
            If oWXMTCustomer.LoadFromDB(m_lKeyID) = False Then
                m_strErrorMsg = "Save Data But Load Error!" & oWXMTCustomer.ErrorMessage & "Key=" & m_lKeyID
            Else
                Call SaveToObj()
                If oWXMTCustomer.SaveToDB = False Then
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oWXMTCustomer.ObjStatus)) & "Save Data Error!" & oWXMTCustomer.ErrorMessage
                Else
                    ' Records in view state that the page is now editing a saved record.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.enuEdit

                End If
            End If
        Else
            ' A key of zero or less means a new record is inserted.
            Call SaveToObj()
            If oWXMTCustomer.SaveToDB = False Then
                m_strErrorMsg = "Save Data Error!" & oWXMTCustomer.ErrorMessage
            Else
                ' The new record's ID is handed to the base page as a string.
                Call PageAfterSaveInit(CStr(oWXMTCustomer.WXCustomerID), "", 0)
            End If

        End If

    End Sub

    Private Sub ShowFrObj()
        Me.mtCustomerNo.Value = oWXMTCustomer.CustomerNo
        Me.ctCustomerType.Value = oWXMTCustomer.CustomerType
        Me.txtCustomerName.Value = oWXMTCustomer.CustomerName
        Me.ctValidFlag.Value = oWXMTCustomer.ValidFlag
        Me.txtAppID.Value = oWXMTCustomer.AppID
        Me.txtAppSecret.Value = oWXMTCustomer.AppSecret
        Me.txtAppToken.Value = oWXMTCustomer.AppToken
        Me.txtAppEncodingAESKey.Value = oWXMTCustomer.AppEncodingAESKey
        Me.txtAppURL.Value = oWXMTCustomer.AppURL
        Me.txtAppWeiXinID.Value = oWXMTCustomer.AppWeiXinID
        Me.txtAppNote.Value = oWXMTCustomer.AppNote
        Me.txtDataURL.Value = oWXMTCustomer.DataURL
        Me.txtEmailSvr.Value = oWXMTCustomer.EmailSvr
        Me.txtEmailUID.Value = oWXMTCustomer.EmailUID
        Me.txtEmailPWD.Value = oWXMTCustomer.EmailPWD
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj field for field; a new field must be added to both.
    ''' </summary>
    Private Sub SaveToObj()
        oWXMTCustomer.CustomerNo = Me.mtCustomerNo.Value
        oWXMTCustomer.CustomerType = Me.ctCustomerType.Value
        oWXMTCustomer.CustomerName = Me.txtCustomerName.Value
        oWXMTCustomer.ValidFlag = Me.ctValidFlag.Value
        oWXMTCustomer.AppID = Me.txtAppID.Value
        oWXMTCustomer.AppSecret = Me.txtAppSecret.Value
        oWXMTCustomer.AppToken = Me.txtAppToken.Value
        oWXMTCustomer.AppEncodingAESKey = Me.txtAppEncodingAESKey.Value
        oWXMTCustomer.AppURL = Me.txtAppURL.Value
        oWXMTCustomer.AppWeiXinID = Me.txtAppWeiXinID.Value
        oWXMTCustomer.AppNote = Me.txtAppNote.Value
        oWXMTCustomer.DataURL = Me.txtDataURL.Value
        oWXMTCustomer.EmailSvr = Me.txtEmailSvr.Value
        oWXMTCustomer.EmailUID = Me.txtEmailUID.Value
        oWXMTCustomer.EmailPWD = Me.txtEmailPWD.Value
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oWXMTCustomer)
    End Sub

End Class
