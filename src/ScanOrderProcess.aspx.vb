Imports AWWebSvrCtl
Imports AWSvcMain
Imports AWFMSMain
Imports AWSysBase
Imports System.Math

Partial Public Class ScanOrderProcess
    Inherits SysPageBase

    ''' <summary>
    ''' Shows the scanning steps of one order bill. On first load it reads the whole bill for the
    ''' OrderBillID query value, copies its order, customer and truck fields into the form, and
    ''' limits the list view to process rows of that bill. On every request it adds an image link to
    ''' each row of the list. The link opens ScanOrderProcessRec.aspx through
    ''' CargoWebAgent.AndroidShowPage and passes the process ID, the bill ID and the UID.
    ''' </summary>
    Public oOBL As New SvcCBWholeBill
    Public strOrderBillCode As String
    Public lTruckBillID As Int32
    Public lOrderBillID As Int32
    Public strUID As String = ""
    Public bSaveOK As Boolean = False

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        ' Set during Init, so it is in place before Page_Load reads UID from the query string.
        m_bCheckLogin = False
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' SB_MyVal turns the raw query value into a number, and CInt narrows it to Int32; this one
        ' ID drives both the bill load and the list filter.
        lOrderBillID = CInt(G_objService.SB_MyVal(Request("OrderBillID")))
        strUID = G_objService.SB_MyTrim(Request("UID"))
        Dim strBase As String = modGlobal.HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        If Not Page.IsPostBack Then
            oOBL.SetService(G_objService)
            If oOBL.LoadFromDB(lOrderBillID) Then
                Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
                Me.dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
                Me.mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
                Me.dtArriveDate.Value = oOBL.Obj_OrderBill.ArriveDate

                Me.nmTrkQtyCount.Value = CDbl(oOBL.Obj_Truck.TrkQtyCount)
                Me.mtDeliveryCityNo.Value = oOBL.Obj_Truck.DeliveryCityNo
                Me.mtDeliveryAreaNo.Value = oOBL.Obj_Truck.DeliveryAreaNo
                Me.txtDeliveryDestination.Value = oOBL.Obj_Truck.DeliveryDestination
                Me.ctTransferResult.Value = oOBL.Obj_Truck.TransferResult
                Me.dtTrkResultDate.Value = oOBL.Obj_Truck.TrkResultDate
                Me.txtTrkResultNote.Value = oOBL.Obj_Truck.TrkResultNote
            End If
            ' The filter is text appended to the list view's query and is set only on first load.
            Ctllistview1.AttSQL = " and  SvcOrderProcess.OrderBillID='" & lOrderBillID & "' "
        Else

        End If

        ' A javascript: link is URL-decoded once before it runs, so the UID is encoded twice.
        Dim strURL As String = strBase + "/WMSHandle/ScanOrderProcessRec.aspx?OrderProcessID=@COL(0)@&OrderBillID=" & lOrderBillID & "&UID=" & Uri.EscapeDataString(strUID).Replace("%", "%25") & ""
        Dim strJS As String
        ' For login type 10 the call is wrapped in a window.location link to a /CargoWebAgent path
        ' with backslash-escaped quotes; other types call CargoWebAgent.AndroidShowPage directly,
        ' and both pass 43 and an empty third argument.
        If modGlobal.GetLoginType(G_objService, strUID) = 10 Then
            strJS = "javascript:window.location=" + Chr(34) & "/CargoWebAgent.AndroidShowPage(43,\" + Chr(34) + strURL + "\"",\""\"")" & Chr(34)
        Else
            strJS = "javascript:CargoWebAgent.AndroidShowPage(43,""" + strURL + ""","""")"
        End If
        ' The barcode image column is added on every request, postbacks included.
        Ctllistview1.ImageColAdd(4, "../SysBase/Images/WareHouse/InsertBarCode.png", strJS, "添加条形码", "", "_blank")
    End Sub
End Class
