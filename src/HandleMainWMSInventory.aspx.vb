Imports Tatium.AWWMSMain
Imports AWWebSvrCtl.CustomControls

''' <summary>
''' Loads the inventory named by the InventoryID request value and shows its barcode, warehouse,
''' customer and note. The tab control then gets form page 11200 with that ID, whether or not the
''' load succeeded.
''' </summary>
Public Class HandleMainWMSInventory
    Inherits AWWebSvrCtl.SysPageBase

    Public strUID As String = ""
    Public lLoginType As Int32 = 0

    Protected lInventoryID As Int32 = -1
    Protected oInventory As New WMSInventory

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strUID = G_objService.SB_MyTrim(Request("UID"))
        lLoginType = GetLoginType(G_objService, strUID)
        ' SB_MyVal turns the request text into a number, so the -1 default on the field is
        ' replaced on every request.
        lInventoryID = G_objService.SB_MyVal(Request("InventoryID"))

        oInventory.SetService(G_objService)
        If oInventory.LoadFromDB(lInventoryID) Then
            ShowFrObj()
        Else
            ' The error text is kept in m_strErrorMsg and also written straight into the page.
            m_strErrorMsg = "Load Data Error!" & oInventory.ErrorMessage
            Response.Write(oInventory.ErrorMessage)
        End If

        CtlTabExt1.FormPageIndex = 11200
        CtlTabExt1.TabPara(0) = lInventoryID

    End Sub


    Private Sub ShowFrObj()

        txtInventoryBarCode.Value = oInventory.InventoryBarCode
        mtWareHouseNo.Value = oInventory.WareHouseNo
        mtCustomerNo.Value = oInventory.CustomerNo
        txtNote.Value = oInventory.Note

    End Sub
End Class
