' Edits one worker-use record through a web form, loading it on first view and writing it back on
' save. Page_Load binds both business objects to the page service, then loads the record for a
' positive key or seeds the making date and maker for a new one, and ShowFrObj fills the controls.
' On save, SaveToObj copies the controls back, and a new record is preceded by saving a whole bill
' whose order bill ID links the two.
Imports AWWebSvrCtl.WebUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.EventArgs

Partial Public Class WMSUseWorkerRec
	Inherits AWWebSvrCtl.SysPageBase

    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Dim oWMSUseWorker As New Tatium.AWWMSMain.WMSUseWorker

    Public lOK As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both objects are created fresh on each request, so the service must be set before any
        ' LoadFromDB or SaveToDB call.
        oWMSUseWorker.SetService(G_objService)
        oOBL.SetService(G_objService)

        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oWMSUseWorker.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oWMSUseWorker.ErrorMessage
                    Response.Write(oWMSUseWorker.ErrorMessage)
                End If
            Else
                oWMSUseWorker.MakingDate = Now()
                oWMSUseWorker.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        Else
        End If
        ' This is outside the IsPostBack check, so the key-up handlers are attached on every
        ' request, not just the first view.
        nmUnitPrice.AttEvents = "onkeyup|OnCheckAmmount()"
        nmTotalWorkerCount.AttEvents = "onkeyup|OnCheckAmmount()"
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        BtnSave.Visible = False
        If m_lKeyID > 0 Then  'UpdateData
            ' The record is reloaded first, so properties the form does not cover keep their
            ' stored values when SaveToObj overwrites the rest.
            If oWMSUseWorker.LoadFromDB(m_lKeyID) Then
                Call SaveToObj()
                If oWMSUseWorker.SaveToDB() Then
                Else
                    m_strErrorMsg = "objStatus=" & oWMSUseWorker.ObjStatus & "Save Data Error!" & oWMSUseWorker.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oWMSUseWorker.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else  '''''Add New
            ' The bill is saved first because its order bill ID is copied into the worker record;
            ' if it fails, no worker record is written.
            If Not oOBL.SaveToDB() Then
                m_strErrorMsg = "Save Bill Data Error!"
                Exit Sub
            End If
            oWMSUseWorker.OrderBillID = oOBL.Obj_OrderBill.OrderBillID
            oWMSUseWorker.WKInnerType = eWKInnerType.eWKInnerTypeCheck
            Call SaveToObj()
            If oWMSUseWorker.SaveToDB() Then
                ' Only a new record reaches this call, which passes its generated WorkerID.
                Call PageAfterSaveInit(CStr(oWMSUseWorker.WorkerID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oWMSUseWorker.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        ctWorkerType.Value = oWMSUseWorker.WorkerType
        mtWorkerNo.Value = oWMSUseWorker.WorkerNo
        txtWorkerNote.Value = oWMSUseWorker.WorkerNote
        txtRepairCode.Value = oWMSUseWorker.RepairCode
        nmUnitPrice.Value = oWMSUseWorker.UnitPrice
        nmTotalAmount.Value = oWMSUseWorker.TotalAmount
        nmTotalWorkerCount.Value = oWMSUseWorker.TotalWorkerCount
    End Sub

    Private Sub SaveToObj()
        oWMSUseWorker.WorkerType = ctWorkerType.Value
        oWMSUseWorker.WorkerNo = mtWorkerNo.Value
        oWMSUseWorker.WorkerNote = txtWorkerNote.Value
        oWMSUseWorker.RepairCode = txtRepairCode.Value
        ' For a new record only the date is kept, so the time set when a new record opens is dropped.
        If m_lKeyID <= 0 Then
            oWMSUseWorker.MakingDate = Now().Date
        End If
        oWMSUseWorker.UnitPrice = nmUnitPrice.Value
        oWMSUseWorker.TotalAmount = nmTotalAmount.Value
        oWMSUseWorker.TotalWorkerCount = nmTotalWorkerCount.Value
    End Sub
End Class
