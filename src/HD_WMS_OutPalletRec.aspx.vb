Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Public Class HD_WMS_OutPalletRec
    Inherits SysPageBase
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oPallet As New WMSOutPallet
    ''' <summary>
    ''' Runs in Init so the login-check flag is settled before Load.
    ''' </summary>
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Me.m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)
        oPallet.SetService(G_objService)
        ' The pallet record is keyed by m_lKeyID. When loading fails, the text boxes stay empty
        ' and the loader's error is both stored and echoed to the response.
        If oPallet.LoadFromDB(Me.m_lKeyID) Then
            Call ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" + oPallet.ErrorMessage
            Response.Write(oPallet.ErrorMessage)
        End If
        ' Tab setup sits outside the If, so it happens even after a failed load.
        Me.CtlTabExt1.FormPageIndex = 11271
        Me.CtlTabExt1.TabPara(0) = Me.m_lKeyID
    End Sub
    Private Sub ShowFrObj()
        ' Copies the loaded pallet's fields into the form controls, one property per control.
        Me.txtOutPalletFlowCode.Value = oPallet.OutPalletFlowCode
        Me.txtLocationNo.Value = oPallet.LocationNo
        Me.txtOutPalletBoxBarCode.Value = oPallet.OutPalletBoxBarCode
        Me.nmOutPalletPcsQty.Value = oPallet.OutPalletPcsQty
    End Sub
End Class
