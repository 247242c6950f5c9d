Imports System.Web.UI
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWWMSMain
Imports Tatium.SysInterface

Partial Public Class QueryTMSOrderBillRec
    Inherits SysPageBase

    Public strUID As String = ""
    Public lLoginType As Integer = 0

    ''' <summary>
    ''' A fresh record object per page instance, so nothing loaded carries over between requests.
    ''' </summary>
    Public oInMain As New WMSInMain

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        '不检查登录状态
        '**********************
        m_bCheckLogin = False
        '**********************

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '获取LoginType类型（系统管理员，客户，是承运商）
        lLoginType = GetLoginType(G_objService, strUID)

        ' SetService has to run before LoadFromDB, which works through that service.
        oInMain.SetService(G_objService)

        ' Despite the name this is the Integer 328, used both as the record to load and, converted
        ' to "328", as the tab parameter.
        Const strNo As Integer = 328
        ' On success the record goes to the form controls; on failure its message is kept with a
        ' prefix and also written raw into the response.
        If oInMain.LoadFromDB(strNo) Then
            ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
            Response.Write(oInMain.ErrorMessage)
        End If

        ' The tab settings are applied whether or not the load succeeded.
        CtlTabExt1.FormPageIndex = 11020
        CtlTabExt1.TabPara(0) = strNo
    End Sub


    Private Sub ShowFrObj()
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtInCustomerNo.Value = oInMain.InCustomerNo
        txtInMainOrder.Value = oInMain.InMainOrder
        txtInBarCode.Value = oInMain.InBarCode
    End Sub


End Class
