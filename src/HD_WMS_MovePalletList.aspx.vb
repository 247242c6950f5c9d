Imports Tatium.AWWMSMain
Imports AWWebSvrCtl
Partial Public Class HD_WMS_MovePalletList
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Loads one pallet by the page key m_lKeyID and copies its flow code, location, barcode and
    ''' remaining pieces into the form. Page_Init clears m_bCheckLogin before Page_Load, and the tab
    ''' control is set to form page 11201 with that key even after a failed load.
    ''' </summary>
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oPallet As New Tatium.AWWMSMain.WMSPallet

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)
        oPallet.SetService(G_objService)
        If oPallet.LoadFromDB(m_lKeyID) = True Then
            ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" & oPallet.ErrorMessage
            Response.Write(oPallet.ErrorMessage)
        End If
        CtlTabExt1.FormPageIndex = 11201
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
    End Sub

    Private Sub ShowFrObj()
        txtPalletFlowCode.Value = oPallet.PalletFlowCode
        txtLocationNo.Value = oPallet.LocationNo
        txtPalletBarCode.Value = oPallet.PalletBarCode
        ' Shows the remaining pieces: PalletPcsQty 48 less OutPcsQty 12 shows 36.
        nmPalletPcsQty.Value = CDbl(oPallet.PalletPcsQty - oPallet.OutPcsQty)
    End Sub

End Class
