Imports System.Web
Imports System.Web.Util
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports AWWebSvrCtl
Imports AWWebSvrCtl.Utils.my

Imports AWSvcMain
Imports AWFMSMain

''' <summary>
''' Records the date, note and operator of four order-operation steps, numbered 11 to 14, against
''' the operation record of one order bill. Page_Load reads OrderBillID and UID from the request,
''' loads the bill to show its code and customer number, and keeps the bill's OrderOperateID for the
''' click handlers. On the first request only, it copies each step's saved date and note into the
''' form. For any step whose flag is 1 it locks the fields and hides the button, and for the other
''' steps it sets the date to the current time. Each button handler reloads the operation record,
''' writes its step's date, note, flag 1 and UID, saves the record, and sets bSaveOK if the save
''' succeeds.
''' </summary>
Public Class ScanOrderOperateRec
    Inherits SysPageBase

    Public oOBL As New SvcCBWholeBill
    Dim oPrc As New SvcOrderProcess
    Dim oOper As New SvcOrderOperate

    Public strOrderBillCode As String
    ''' <summary>
    ''' Stays -1 when the order bill fails to load, and the click handlers then load the operation
    ''' record with that ID.
    ''' </summary>
    Public lOrderOperateID As Integer = -1
    Public lOrderBillID As Integer
    Public strUID As String = ""

    ''' <summary>
    ''' Starts False on every request and becomes True only after a click handler's save succeeds in
    ''' the current request.
    ''' </summary>
    Public bSaveOK As Boolean = False

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        ' Set during Init so the value is already in place when Load runs.
        m_bCheckLogin = False   '设置为False，否则不会装载
    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Both values are read from the request on every request, postbacks included, so the click
        ' handlers work with the same bill and user.
        lOrderBillID = CInt(G_objService.SB_MyVal(Request("OrderBillID")))
        strUID = G_objService.SB_MyTrim(Request("UID"))

        oOBL.SetService(G_objService)
        If oOBL.LoadFromDB(lOrderBillID) Then
            '' 将订单数据搬至前端页面
            txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
            lOrderOperateID = oOBL.Obj_OrderBill.OrderOperateID
        End If

        ' The form is filled only on the first request; on a postback the controls keep the values
        ' the user posted, and those are what the click handlers save.
        If Me.IsPostBack = False Then
            oOper.SetService(G_objService)
            If oOper.LoadFromDB(oOBL.Obj_OrderBill.OrderOperateID) Then
                dtOp11Date.Value = oOper.OpDate(11)
                txtOp11Note.Value = oOper.OpNote(11)
                dtOp12Date.Value = oOper.OpDate(12)
                txtOp12Note.Value = oOper.OpNote(12)
                dtOp13Date.Value = oOper.OpDate(13)
                txtOp13Note.Value = oOper.OpNote(13)
                dtOp14Date.Value = oOper.OpDate(14)
                txtOp14Note.Value = oOper.OpNote(14)
                ' 已操作的不再操作
                If oOper.OpFlag(11) = 1 Then
                    ImageButton1.Visible = False
                    dtOp11Date.Locked = True
                    txtOp11Note.Locked = True
                Else
                    dtOp11Date.Value = Now
                End If
                If oOper.OpFlag(12) = 1 Then
                    ImageButton2.Visible = False
                    dtOp12Date.Locked = True
                    txtOp12Note.Locked = True
                Else
                    dtOp12Date.Value = Now
                End If
                If oOper.OpFlag(13) = 1 Then
                    ImageButton3.Visible = False
                    dtOp13Date.Locked = True
                    txtOp13Note.Locked = True
                Else
                    dtOp13Date.Value = Now
                End If
                If oOper.OpFlag(14) = 1 Then
                    ImageButton4.Visible = False
                    dtOp14Date.Locked = True
                    txtOp14Note.Locked = True
                Else
                    dtOp14Date.Value = Now
                End If
            End If
        Else

        End If


    End Sub

    ''' <summary>
    ''' Click events run after Page_Load, so lOrderOperateID has already been taken from the bill.
    ''' The record is reloaded before editing, so the other steps keep their stored values.
    ''' </summary>
    Private Sub ImageButton1_ServerClick(sender As Object, e As EventArgs) Handles ImageButton1.Click
        oOper.SetService(G_objService)
        If oOper.LoadFromDB(lOrderOperateID) Then
            oOper.OpDate(11) = dtOp11Date.Value
            oOper.OpNote(11) = txtOp11Note.Value
            ' Flag 1 marks the step as done, so the next first-time load of this page locks the
            ' step and hides its button.
            oOper.OpFlag(11) = 1
            oOper.OpPersonNo(11) = strUID
            If oOper.SaveToDB(0, -1) Then
                bSaveOK = True
            End If
        End If
    End Sub

    Private Sub ImageButton2_ServerClick(sender As Object, e As EventArgs) Handles ImageButton2.Click
        oOper.SetService(G_objService)
        If oOper.LoadFromDB(lOrderOperateID) Then
            oOper.OpDate(12) = dtOp12Date.Value
            oOper.OpNote(12) = txtOp12Note.Value
            oOper.OpFlag(12) = 1
            oOper.OpPersonNo(12) = strUID
            If oOper.SaveToDB(0, -1) Then
                bSaveOK = True
            End If
        End If
    End Sub

    Private Sub ImageButton3_ServerClick(sender As Object, e As EventArgs) Handles ImageButton3.Click
        oOper.SetService(G_objService)
        If oOper.LoadFromDB(lOrderOperateID) Then
            oOper.OpDate(13) = dtOp13Date.Value
            oOper.OpNote(13) = txtOp13Note.Value
            oOper.OpFlag(13) = 1
            oOper.OpPersonNo(13) = strUID
            ' Steps 13 and 14 pass -1 and the record ID to SaveToDB, while steps 11 and 12 pass 0
            ' and -1.
            If oOper.SaveToDB(-1, lOrderOperateID) Then
                bSaveOK = True
            End If
        End If
    End Sub

    Private Sub ImageButton4_ServerClick(sender As Object, e As EventArgs) Handles ImageButton4.Click
        oOper.SetService(G_objService)
        If oOper.LoadFromDB(lOrderOperateID) Then
            oOper.OpDate(14) = dtOp14Date.Value
            oOper.OpNote(14) = txtOp14Note.Value
            oOper.OpFlag(14) = 1
            oOper.OpPersonNo(14) = strUID
            If oOper.SaveToDB(-1, lOrderOperateID) Then
                bSaveOK = True
            End If
        End If
    End Sub

End Class
