Imports AWWebSvrCtl
Imports AWSvcMain
Imports AWFMSMain
Imports AWSysBase
Imports System.Math

Partial Public Class ScanOrderProcessRec
    Inherits SysPageBase

    ''' <summary>
    ''' Lets a scanner finish one step of an order's process. Page_Load reads OrderBillID,
    ''' OrderProcessID and UID from the query string. On first load it shows the bill code and the
    ''' step's status, dates, codes, notes and contact fields. Clicking the save button reloads that
    ''' step, writes the over date, sub work code and note, records the UID as the finishing person,
    ''' sets OverFlag to 1 and saves. bSaveOK becomes True only when both the load and the save
    ''' succeed.
    ''' </summary>
    Public oOBL As New SvcCBWholeBill
    Dim oPrc As New SvcOrderProcess
    Public strOrderBillCode As String
    Public lOrderProcessID As Int32
    Public lOrderBillID As Int32
    Public strUID As String = ""
    Public bSaveOK As Boolean = False
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lOrderBillID = CInt(G_objService.SB_MyVal(Request("OrderBillID")))
        ' Read again on every request, postbacks included, so that BtnSave_ServerClick, which
        ' ASP.NET runs after Page_Load, has the ID.
        lOrderProcessID = CInt(G_objService.SB_MyVal(Request("OrderProcessID")))
        strUID = G_objService.SB_MyTrim(Request("UID"))
        If Not Page.IsPostBack Then
            '订单
            oOBL.SetService(G_objService)
            If oOBL.LoadFromDB(lOrderBillID) Then
                Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            End If
            '订单流程
            oPrc.SetService(G_objService)
            If oPrc.LoadFromDB(lOrderProcessID) Then
                Me.ctBillStatus.Value = oPrc.BillStatus
                Me.dtBeginDate.Value = oPrc.BeginDate
                Me.txtWorkCode.Value = oPrc.WorkCode
                Me.txtProcessNote.Value = oPrc.ProcessNote
                ' The sub work code starts as the main WorkCode and the over date as the current
                ' time; the user can change both before saving.
                Me.txtSubWorkCode.Value = oPrc.WorkCode
                Me.dtOverDate.Value = Now
                Me.txtPrcNote.Value = oPrc.PrcNote
                Me.txtPrcContact.Value = oPrc.PrcContact
                Me.txtPrcTel.Value = oPrc.PrcTel
                Me.txtPrcAddr.Value = oPrc.PrcAddr

            End If
        Else

        End If
        Me.BtnSave.Value = "完成"
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        '订单流程
        oPrc.SetService(G_objService)
        ' oPrc is a new object on this request, so the record is loaded again before the edited
        ' fields are applied; if the load fails nothing is saved and bSaveOK stays False.
        If oPrc.LoadFromDB(lOrderProcessID) Then
            oPrc.OverDate = Me.dtOverDate.Value
            oPrc.SubWorkCode = Me.txtSubWorkCode.Value
            oPrc.PrcNote = Me.txtPrcNote.Value
            oPrc.OverPersonNo = strUID
            oPrc.OverFlag = 1
            If oPrc.SaveToDB() Then
                bSaveOK = True
            End If
        End If
    End Sub
    Private Sub SaveToObj()

    End Sub
End Class
