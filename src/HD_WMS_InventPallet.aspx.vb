Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Partial Public Class HD_WMS_InventPallet
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Reads UID and InventoryPalletID from the request and loads that inventory pallet. It then
    ''' passes the pallet's ID and its InventoryID to the tab control on form page 11210, and fills
    ''' no form fields from the pallet.
    ''' </summary>
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Protected lInventoryPalletID As Integer = -1
    Protected oInventoryPallet As New Tatium.AWWMSMain.WMSInventoryPallet
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strUID = G_objService.SB_MyTrim(Request("UID"))
        lLoginType = GetLoginType(G_objService, strUID)
        ' SB_MyVal turns the request text into a number and CInt narrows it to Integer, so the -1
        ' default is replaced on every request.
        lInventoryPalletID = CInt(G_objService.SB_MyVal(Request("InventoryPalletID")))
        Dim lMixType As Integer = CInt(G_objService.SB_MyVal(Request("MixType")))
        oInventoryPallet.SetService(G_objService)
        ' A successful load does nothing more here, because the object is only read for the tab
        ' parameters below.
        If oInventoryPallet.LoadFromDB(lInventoryPalletID) = True Then
        Else
            m_strErrorMsg = "Load Data Error!" & oInventoryPallet.ErrorMessage
            Response.Write(oInventoryPallet.ErrorMessage)
        End If
        CtlTabExt1.FormPageIndex = 11210
        CtlTabExt1.TabPara(0) = CStr(lInventoryPalletID)
        CtlTabExt1.TabPara(1) = CStr(oInventoryPallet.InventoryID)
    End Sub

End Class
