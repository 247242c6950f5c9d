Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Public Class HD_WMS_OutPreMainRec
    Inherits AWWebSvrCtl.SysPageBase
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oOutPreMain As WMSOutPreMain = New WMSOutPreMain()


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        '此页面不检查是否登录
        m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Loads the record keyed by m_lKeyID through the service-bound object and fills the form only
    ''' on success. On failure, the error text is kept with a prefix in m_strErrorMsg and also
    ''' written raw to the response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)

        oOutPreMain.SetService(G_objService)
        If oOutPreMain.LoadFromDB(Me.m_lKeyID) = True Then
            ShowFrObj()
        Else
            Me.m_strErrorMsg = "Load Data Error!" & oOutPreMain.ErrorMessage
            Response.Write(oOutPreMain.ErrorMessage)
        End If
        ' The tab control is set up whether or not the load succeeded, and the same key is passed
        ' as its first parameter.
        CtlTabExt1.FormPageIndex = 11110
        CtlTabExt1.TabPara(0) = Me.m_lKeyID
    End Sub

    Private Sub ShowFrObj()

        txtOutPreMainFlowNo.Value = oOutPreMain.OutPreMainFlowNo
        mtPreOutCustomerNo.Value = oOutPreMain.PreOutCustomerNo
        txtCustomerCode.Value = oOutPreMain.CustomerCode
        txtOutPreBarCode.Value = oOutPreMain.OutPreBarCode


    End Sub
End Class
