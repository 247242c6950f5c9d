Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Public Class HD_WMS_OutPreMainPallet
    Inherits SysPageBase
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public lOutPreMainID As Integer
    Public oPallet As New WMSPallet
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Me.m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)
        ' Reads OutPreMainID from the request through SB_MyVal. The value is not used for loading;
        ' it is only forwarded to the tab control below.
        lOutPreMainID = G_objService.SB_MyVal(Request.Item("OutPreMainID"))
        oPallet.SetService(G_objService)
        ' The pallet itself is found by m_lKeyID alone, not by OutPreMainID. If the load fails,
        ' the error is stored, written out, and the fields stay empty.
        If oPallet.LoadFromDB(Me.m_lKeyID) Then
            Call ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" + oPallet.ErrorMessage
            Response.Write(oPallet.ErrorMessage)
        End If
        Me.CtlTabExt1.FormPageIndex = 11111
        ' The tab control receives two parameters: index 0 is the pallet key and index 1 is the
        ' OutPreMainID taken from the request.
        Me.CtlTabExt1.TabPara(0) = Me.m_lKeyID
        Me.CtlTabExt1.TabPara(1) = Me.lOutPreMainID
    End Sub
    Private Sub ShowFrObj()
        Me.txtPalletFlowCode.Value = oPallet.PalletFlowCode
        Me.txtLocationNo.Value = oPallet.LocationNo
        Me.txtPalletBarCode.Value = oPallet.PalletBarCode
        ' The piece quantity goes into the numeric control, and the other values into text boxes.
        Me.nmPalletPcsQty.Value = oPallet.PalletPcsQty
    End Sub
End Class
