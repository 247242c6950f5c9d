Imports Tatium.AWWMSMain
Imports AWWebSvrCtl
Partial Public Class HD_WMS_InMainRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Loads one inbound record by m_lKeyID and shows its flow number, customer, order and barcode.
    ''' Page_Init clears m_bCheckLogin before the load, and the tab control gets form page 11020 and
    ''' the key even when the load fails.
    ''' </summary>
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oInMain As New Tatium.AWWMSMain.WMSInMain

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lLoginType = GetLoginType(G_objService, strUID)
        oInMain.SetService(G_objService)
        ' On failure the controls stay unfilled, and the object's error text goes both into
        ' m_strErrorMsg and into the response.
        If oInMain.LoadFromDB(m_lKeyID) = True Then
            ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
            Response.Write(oInMain.ErrorMessage)
        End If
        CtlTabExt1.FormPageIndex = 11020
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)

    End Sub

    Private Sub ShowFrObj()
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtInCustomerNo.Value = oInMain.InCustomerNo
        txtInMainOrder.Value = oInMain.InMainOrder
        txtInBarCode.Value = oInMain.InBarCode
    End Sub

End Class
