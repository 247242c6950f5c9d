Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl
Public Class HD_WMS_OBLInRec
    Inherits SysPageBase
    ''' <summary>
    ''' Passed to GetLoginType in Page_Load along with the shared service object.
    ''' </summary>
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        ' Set during Init, so the flag is already in place before Page_Load runs.
        Me.m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)
        ' The service has to be attached before LoadFromDB, which reads through it.
        oOBL.SetService(G_objService)
        ' Loads the bill whose key is m_lKeyID. On failure the error is kept in m_strErrorMsg and
        ' also written straight to the response, and the fields are left blank.
        If oOBL.LoadFromDB(Me.m_lKeyID) Then
            Call ShowFrObj()
        Else
            m_strErrorMsg = "Load Data Error!" + oOBL.ErrorMessage
            Response.Write(oOBL.ErrorMessage)
        End If
        ' Runs whether or not the load succeeded, so the tab control always gets the current key.
        Me.CtlTabExt1.FormPageIndex = 11000
        Me.CtlTabExt1.TabPara(0) = Me.m_lKeyID
    End Sub
    Private Sub ShowFrObj()
        Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        Me.mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
        Me.txtSubOrderBillCode.Value = oOBL.Obj_OrderBill.SubOrderBillCode
        ' The warehouse box shows the stock company number of the loaded stock object.
        Me.mtWareHouseNo.Value = oOBL.Obj_Stock.StockCompanyNo
        Me.txtMBarCode.Value = oOBL.Obj_OrderBill.MBarCode
    End Sub
End Class
