' An ASP.NET page edits one bill record held in an AWFMSMain.SvcCBPartBill object, chosen by the
' MainKey request value. On the first request it loads that record and fills the form controls
' from it; if the key is not positive, it shows the object without loading anything. On save, it
' either reloads the record and writes the form values back, or clears the object and saves it as
' a new record. ShowFrObj and SaveToObj map the same fields in opposite directions, so a field
' added to one needs adding to the other.
Imports Newtonsoft.Json

Public Class FMSFixOrderRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public lMainKey As Integer

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oHBL.SetService(G_objService)
        ' The key is read on every request, postbacks included, because DoSave relies on lMainKey
        ' to choose between updating and creating.
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        ' Controls are filled only on the first request, so the values a user typed survive the
        ' postback and reach SaveToObj.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oHBL.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    ' On a failed load the form stays unfilled, and the service error is both kept
                    ' for the page and written straight to the response.
                    m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
                    Response.Write(oHBL.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
        End If
        ' Runs on every request, after the first-load branch.
        Call PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oHBL.SetService(G_objService)
            ' The stored record is reloaded first, so any object fields that SaveToObj does not
            ' set keep their loaded values when SaveToDB writes it.
            If oHBL.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                If Not oHBL.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
            End If
        Else
            oHBL.SetService(G_objService)
            ' The object is cleared and given the Create status before the form values are copied
            ' in.
            oHBL.ClearData()
            oHBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.ModuleObjStatus_Create
            Call SaveToObj()
            If Not oHBL.SaveToDB() Then
                m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
            Else
                ' Only after a successful create is the new HBillID passed on, as text, to
                ' PageAfterSaveInit.
                Call PageAfterSaveInit(CStr(oHBL.Obj_HBill.HBillID), "", 0)
            End If
        End If
    End Function
    ''' <summary>
    ''' Fields are spread across three parts of the object: Obj_HBill, Obj_Customer and Obj_Port.
    ''' </summary>
    Private Sub ShowFrObj()
        txtBLCode.Value() = oHBL.Obj_HBill.BLCode()
        txtPOSONO.Value() = oHBL.Obj_HBill.POSONO()
        mtMakingPersonNo.Value() = oHBL.Obj_HBill.MakingPersonNo()
        dtMakingDate.Value() = oHBL.Obj_HBill.MakingDate()
        mtCustomerNo.Value() = oHBL.Obj_Customer.CustomerNo()
        mtLatestPersonNo.Value() = oHBL.Obj_HBill.LatestPersonNo()
        dtLatestDate.Value() = oHBL.Obj_HBill.LatestDate()
        txtContactor.Value() = oHBL.Obj_Customer.Contactor()
        txtTel.Value() = oHBL.Obj_Customer.Tel()
        txtFax.Value() = oHBL.Obj_Customer.Fax()
        mtLoadingPortNo.Value() = oHBL.Obj_Port.LoadingPortNo()
        mtDeliveryPortNo.Value() = oHBL.Obj_Port.DeliveryPortNo()
        dtETDDate.Value() = oHBL.Obj_HBill.ETDDate()
        dtETADate.Value() = oHBL.Obj_HBill.ETADate()
    End Sub
    Private Sub SaveToObj()
        oHBL.Obj_HBill.BLCode() = txtBLCode.Value()
        oHBL.Obj_HBill.POSONO() = txtPOSONO.Value()
        oHBL.Obj_HBill.MakingPersonNo() = mtMakingPersonNo.Value()
        oHBL.Obj_HBill.MakingDate() = dtMakingDate.Value()
        oHBL.Obj_Customer.CustomerNo() = mtCustomerNo.Value()
        oHBL.Obj_HBill.LatestPersonNo() = mtLatestPersonNo.Value()
        oHBL.Obj_HBill.LatestDate() = dtLatestDate.Value()
        oHBL.Obj_Customer.Contactor() = txtContactor.Value()
        oHBL.Obj_Customer.Tel() = txtTel.Value()
        oHBL.Obj_Customer.Fax() = txtFax.Value()
        oHBL.Obj_Port.LoadingPortNo() = mtLoadingPortNo.Value()
        oHBL.Obj_Port.DeliveryPortNo() = mtDeliveryPortNo.Value()
        oHBL.Obj_HBill.ETDDate() = dtETDDate.Value()
        oHBL.Obj_HBill.ETADate() = dtETADate.Value()
    End Sub
    Private Sub PrvCheck()

    End Sub

End Class
