Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain

Public Class HD_WMS_PalletRec
    Inherits AWWebSvrCtl.SysPageBase
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oPallet As WMSPallet = New WMSPallet()

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        '此页面不检查是否登录
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)

        ' The service must be attached before LoadFromDB is called. ShowFrObj runs only when the
        ' load returns True; otherwise the error is both stored and written to the response.
        oPallet.SetService(G_objService)
        If oPallet.LoadFromDB(Me.m_lKeyID) = True Then
            ShowFrObj()
        Else
            Me.m_strErrorMsg = "Load Data Error!" & oPallet.ErrorMessage
            Response.Write(oPallet.ErrorMessage)
        End If
        CtlTabExt1.FormPageIndex = 11115
        CtlTabExt1.TabPara(0) = Me.m_lKeyID
    End Sub

    Private Sub ShowFrObj()
        txtPalletFlowCode.Value = oPallet.PalletFlowCode
        txtLocationNo.Value = oPallet.LocationNo
        txtPalletBarCode.Value = oPallet.PalletBarCode
        ' Shows the quantity still on the pallet, not the original count: a pallet loaded with 100
        ' pieces, of which 30 have gone out, displays 70.
        nmPalletPcsQty.Value = oPallet.PalletPcsQty - oPallet.OutPcsQty

    End Sub
End Class
