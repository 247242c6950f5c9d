' Edits a house bill and runs its status steps on one web page. Page_Load reads the bill key from
' MainKey and binds both service objects to G_objService. On the first request only, it loads the
' bill through LoadBill, fills the controls with ShowData, and locks the form when the bill is
' closed. Each button handler first reloads the bill from the database. It then either copies the
' form over the bill with SaveData and saves the whole bill, or changes one status field and saves
' only the house bill part through SaveNode.
Imports AWSysMonthGrp
Imports AWSysPrevlige
Imports AWSysBase
Imports AWWebSvrCtl
Imports AWSysEDI
Imports AWSvcMain
Imports AWFMSMain

Imports AWTruckMain
Imports AWFMSMainBase
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports AWConYard

Partial Public Class FMSHBLChangeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Stays -1 for the request unless BtnSave or SaveNode saves successfully, which sets it to 1.
    ''' </summary>
    Public lOK As Integer = -1
    ''' <summary>
    ''' Read from the MainKey request value on every request, postbacks included, so every handler
    ''' reloads the same bill.
    ''' </summary>
    Public lMyPrimaryKey As Integer

#Region "显示"

    ''' <summary>
    ''' Copies the loaded bill into the controls. Some controls filled here are not copied back by
    ''' SaveData, so changes typed into them are not saved: mtCusNo, txtMasterCode, txtCusBLCode,
    ''' ctAirSeaType, ctImExType, mtMakingPersonNo and dtMakingDate.
    ''' </summary>
    Private Sub ShowData(ByVal oHBL As SvcCBPartBill, ByVal oOBL As SvcOrderBill)
        mtCusNo.Value = oHBL.Obj_Customer.CustomerNo
        txtMasterCode.Value = oHBL.Obj_HBill.MasterCode
        txtCusBLCode.Value = oHBL.Obj_HBill.CusBLCode
        mtHOPNo.Value = oHBL.Obj_HBill.HOPNo
        txtBLCode.Value = oHBL.Obj_HBill.BLCode
        dtETDDate.Value = oHBL.Obj_HBill.ETDDate
        dtETADate.Value = oHBL.Obj_HBill.ETADate
        ctMode.Value = oHBL.Obj_HBill.Mode
        txtVessleName.Value = oHBL.Obj_HBill.VessleName
        txtVoyage.Value = oHBL.Obj_HBill.Voyage
        txtCarrierName.Value = oHBL.Obj_HBill.CarrierName
        mtCarrierNo.Value = oHBL.Obj_HBill.CarrierNo
        txtMBLCode.Value = oHBL.Obj_HBill.MBLCode
        nmWMCount.Value = oHBL.Obj_HBill.WMCount
        dtATADate.Value = oHBL.Obj_HBill.ATADate
        dtChangeDocDate.Value = oHBL.Obj_HBill.ChangeDocDate
        dtReservationDate.Value = oHBL.Obj_HBill.ReservationDate
        dtArrivalNoticeDate.Value = oHBL.Obj_HBill.ArrivalNoticeDate
        dtBookingDate.Value = oHBL.Obj_HBill.BookingDate

        mtShipperNo.Value = oHBL.Obj_HBill.ShipperNo
        txtCustomerName.Value = oHBL.Obj_HBill.CustomerName
        mtCustomerNo.Value = oHBL.Obj_HBill.CustomerNo
        txtDSVPIC.Value = oHBL.Obj_HBill.DSVPIC
        ctFCLFlag.Value = oHBL.Obj_HBill.FCLFlag
        txtAgentName.Value = oHBL.Obj_HBill.AgentName
        mtAgentNo.Value = oHBL.Obj_HBill.AgentNo
        txtReservationPersonName.Value = oHBL.Obj_HBill.ReservationPersonName
        txtHBillNote.Value = oHBL.Obj_HBill.HBillNote
        dtHBLOverDate.Value = oHBL.Obj_HBill.HBLOverDate
        mtOPSessionNo.Value = oHBL.Obj_HBill.OPSessionNo
        ctAirSeaType.Value = oHBL.Obj_HBill.AirSeaType
        ctImExType.Value = oHBL.Obj_HBill.ImExType
        mtMakingPersonNo.Value = oHBL.Obj_HBill.MakingPersonNo
        dtMakingDate.Value = oHBL.Obj_HBill.MakingDate
        nmPreQty.Value = oHBL.Obj_HBill.PreQty
        nmPreWT.Value = oHBL.Obj_HBill.PreWT
        nmPreVol.Value = oHBL.Obj_HBill.PreVol
        txtEMail.Value = oHBL.Obj_HBill.EMail
        ctTradeModeType.Value = oHBL.Obj_HBill.TradeModeType

        mtPackageNo.Value = oHBL.Obj_Quantity.PackageNo
        txtPackage.Value = oHBL.Obj_Quantity.Package

        mtLoadingPortNo.Value = oHBL.Obj_Port.LoadingPortNo
        mtDeliveryPortNo.Value = oHBL.Obj_Port.DeliveryPortNo
        txtDeliveryPortName.Value = oHBL.Obj_Port.DeliveryPortName
        txtLoadingPortName.Value = oHBL.Obj_Port.LoadingPortName
        txtShipper.Value = oHBL.Obj_HBill.ShipperName


        ctCargoType.Value = oHBL.Obj_HBill.CargoType
        txtJobOperator.Value = oHBL.Obj_HBill.JobOperator
        ' JobOperator fills both the text and the number control; SaveData reads both back, and
        ' the number control's value is assigned last.
        mtJobOperator.Value = oHBL.Obj_HBill.JobOperator
        txtFullNameShipperName.Value = oHBL.Obj_HBill.FullNameShipperName
        mtFullNameShipperNo.Value = oHBL.Obj_HBill.FullNameShipperNo
        ctChannel.Value = oHBL.Obj_HBill.Channel
        dtJOBOperDate.Value = oHBL.Obj_HBill.JOBOperDate
        ' The status steps are shown last, so their values are the ones displayed where a control
        ' is set in both places, as with dtReservationDate and txtReservationPersonName.
        ShowData_Node(oHBL.Obj_HBill)
    End Sub


    ''' <summary>
    ''' Of the status controls filled here, SaveData reads back only ctOPFeeFlag, dtReservationDate
    ''' and txtReservationPersonName. The other flags, dates and person numbers change only through
    ''' the button handlers, for example ReturnFlag through BtnLiveOrder and the ChangeDoc fields
    ''' through BtnHD.
    ''' </summary>
    Private Sub ShowData_Node(ByVal oSvcHBill As AWFMSMain.SvcHBill)
        ctMatchFlag.Value = oSvcHBill.MatchFlag
        dtMatchDate.Value = oSvcHBill.MatchDate
        mtMatchPersonNo.Value = oSvcHBill.MatchPersonNo

        ctReservationFlag.Value = oSvcHBill.ReservationFlag
        dtcusReservationDate.Value = oSvcHBill.ReservationDate

        ctReservationFlag.Value = oSvcHBill.ReservationFlag
        dtReservationDate.Value = oSvcHBill.ReservationDate
        mtReservationPersonNo.Value = oSvcHBill.ReservationPersonNo
        txtReservationPersonName.Value = oSvcHBill.ReservationPersonName

        ctChangeDocFlag.Value = oSvcHBill.ChangeDocFlag
        ' ChangeDocDate is also shown in dtChangeDocDate by ShowData, and only that control is
        ' read back by SaveData.
        dtChangeDocDate_1.Value = oSvcHBill.ChangeDocDate
        mtChangeDocPersonNo.Value = oSvcHBill.ChangeDocPersonNo

        ctAppKPFlag.Value = oSvcHBill.AppKPFlag
        dtAppKPDate.Value = oSvcHBill.AppKPDate
        txtAppKPName.Value = oSvcHBill.AppKPName



        ctKPFlag.Value = oSvcHBill.KPFlag
        dtKPDate.Value = oSvcHBill.KPDate
        mtKPPersonNo.Value = oSvcHBill.KPPersonNo

        ctChkAccFlag.Value = oSvcHBill.ChkAccFlag
        dtChkAccDate.Value = oSvcHBill.ChkAccDate
        mtChkAccPersonNo.Value = oSvcHBill.ChkAccPersonNo

        ctOPFeeFlag.Value = oSvcHBill.OPFeeFlag

        ctReturnFlag.Value = oSvcHBill.ReturnFlag
        dtReturnDate.Value = oSvcHBill.ReturnDate
        mtReturnPersonNo.Value = oSvcHBill.ReturnPersonNo

        ctFinFlag.Value = oSvcHBill.FinFlag
        mtFinPerNo.Value = oSvcHBill.FinPerNo
        dtFinDate.Value = oSvcHBill.FinDate
    End Sub
#End Region

#Region "【保存数据】"
    '保存数据
    Private Sub SaveData(ByVal oHBL As SvcCBPartBill, ByVal oOBL As SvcOrderBill)
        ' Writes the form over the bill already loaded by LoadBill, so any field not assigned here
        ' keeps its database value. Nothing is stored until the caller runs SaveToDB.
        oHBL.Obj_HBill.LatestPersonNo = G_objService.LG_GetParaStr(101) '岗位员工
        oHBL.Obj_HBill.LatestDate = Now() '操作时间 
        oHBL.Obj_HBill.HOPNo = mtHOPNo.Value
        oHBL.Obj_HBill.BLCode = txtBLCode.Value
        oHBL.Obj_HBill.ETDDate = dtETDDate.Value
        oHBL.Obj_HBill.ETADate = dtETADate.Value
        oHBL.Obj_HBill.Mode = ctMode.Value
        oHBL.Obj_HBill.VessleName = txtVessleName.Value
        oHBL.Obj_HBill.Voyage = txtVoyage.Value
        oHBL.Obj_HBill.CarrierName = txtCarrierName.Value
        oHBL.Obj_HBill.CarrierNo = mtCarrierNo.Value
        oHBL.Obj_HBill.MBLCode = txtMBLCode.Value
        oHBL.Obj_HBill.WMCount = nmWMCount.Value
        oHBL.Obj_HBill.ATADate = dtATADate.Value
        oHBL.Obj_HBill.ChangeDocDate = dtChangeDocDate.Value
        oHBL.Obj_HBill.ReservationDate = dtReservationDate.Value
        oHBL.Obj_HBill.ArrivalNoticeDate = dtArrivalNoticeDate.Value
        oHBL.Obj_HBill.BookingDate = dtBookingDate.Value

        oHBL.Obj_HBill.ShipperNo = mtShipperNo.Value
        oHBL.Obj_HBill.CustomerName = txtCustomerName.Value
        oHBL.Obj_HBill.CustomerNo = mtCustomerNo.Value
        oHBL.Obj_HBill.DSVPIC = txtDSVPIC.Value
        oHBL.Obj_HBill.FCLFlag = ctFCLFlag.Value
        oHBL.Obj_HBill.AgentName = txtAgentName.Value
        oHBL.Obj_HBill.AgentNo = mtAgentNo.Value
        oHBL.Obj_HBill.ReservationPersonName = txtReservationPersonName.Value
        oHBL.Obj_HBill.HBillNote = txtHBillNote.Value
        oHBL.Obj_HBill.HBLOverDate = dtHBLOverDate.Value
        oHBL.Obj_HBill.OPSessionNo = mtOPSessionNo.Value
        oHBL.Obj_HBill.PreQty = nmPreQty.Value
        oHBL.Obj_HBill.PreWT = nmPreWT.Value
        oHBL.Obj_HBill.PreVol = nmPreVol.Value
        oHBL.Obj_HBill.EMail = txtEMail.Value
        ' OPFeeFlag is the only status flag taken from the form; the other flags are left as
        ' loaded.
        oHBL.Obj_HBill.OPFeeFlag = ctOPFeeFlag.Value
        oHBL.Obj_HBill.TradeModeType = ctTradeModeType.Value

        oHBL.Obj_Quantity.PackageNo = mtPackageNo.Value
        oHBL.Obj_Quantity.Package = txtPackage.Value


        oHBL.Obj_Port.LoadingPortNo = mtLoadingPortNo.Value
        oHBL.Obj_Port.DeliveryPortNo = mtDeliveryPortNo.Value
        oHBL.Obj_Port.DeliveryPortName = txtDeliveryPortName.Value
        oHBL.Obj_Port.LoadingPortName = txtLoadingPortName.Value
        oHBL.Obj_HBill.ShipperName = txtShipper.Value

        oHBL.Obj_HBill.CargoType = ctCargoType.Value
        oHBL.Obj_HBill.JobOperator = txtJobOperator.Value
        oHBL.Obj_HBill.FullNameShipperName = txtFullNameShipperName.Value
        oHBL.Obj_HBill.FullNameShipperNo = mtFullNameShipperNo.Value
        oHBL.Obj_HBill.Channel = ctChannel.Value
        oHBL.Obj_HBill.JOBOperDate = dtJOBOperDate.Value
        oHBL.Obj_HBill.JobOperator = mtJobOperator.Value

    End Sub
#End Region

#Region "页面与按钮"
    ''' <summary>
    ''' Built new with each request's page instance. Handlers must call LoadBill before using them,
    ''' because Page_Load loads them only on the first request.
    ''' </summary>
    Private oHBL As New SvcCBPartBill
    Private oOBL As New SvcOrderBill

    ''' <summary>MainKey is the house bill; a closed one (MBLCloseFlag 1) is shown locked but for BtnAllowOrder.</summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lMyPrimaryKey = G_objService.SB_MyVal(Request("MainKey"))
        ' The service must be set on both objects before LoadBill calls LoadFromDB on them.
        oHBL.SetService(G_objService)
        oOBL.SetService(G_objService)
        ' On postbacks nothing is loaded here: ASP.NET raises the button events after Load, and
        ' each handler loads the bill itself.
        If Not IsPostBack Then
            If LoadBill() Then
                ShowData(oHBL, oOBL)
                ' The lock is on the page; BtnSave separately refuses a closed bill by checking
                ' the flag it has just reloaded from the database.
                If oHBL.Obj_HBill.MBLCloseFlag = 1 Then
                    PageLockForm()
                    PageUnLockCtrl(BtnAllowOrder)
                End If
            End If
        End If
    End Sub

    ''' <summary>The house bill and its order; False (with the message shown) when the bill does not load.</summary>
    Private Function LoadBill() As Boolean
        If Not oHBL.LoadFromDB(lMyPrimaryKey) Then
            m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
            Return False
        End If
        ' The order is loaded only when the bill points to one (OrderBillID above 0). Its load
        ' result is not checked, so LoadBill still returns True if the order does not load.
        If oHBL.Obj_HBill.OrderBillID > 0 Then oOBL.LoadFromDB(oHBL.Obj_HBill.OrderBillID)
        Return True
    End Function

    ''' <summary>Saves the changes typed into the house bill and its parts; a closed bill must be allowed first.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.ServerClick
        ' Reloading first means the form is applied to the current database record rather than to
        ' the state shown when the page was opened.
        If Not LoadBill() Then Exit Sub
        If oHBL.Obj_HBill.MBLCloseFlag = 1 Then
            m_strErrorMsg = "该分单已锁单，请先允许改单!"
            Exit Sub
        End If
        SaveData(oHBL, oOBL)
        ' Saves through the part bill object, which covers the quantity and port parts as well,
        ' unlike SaveNode, which saves only Obj_HBill.
        If oHBL.SaveToDB() Then
            lOK = 1
            ' The controls are refilled from the saved object, so the form shows what was stored.
            ShowData(oHBL, oOBL)
        Else
            m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
        End If
    End Sub

    ''' <summary>Allows the job to be changed: the closed house bill (MBLCloseFlag 1) is opened again.</summary>
    Private Sub BtnAllowOrder_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAllowOrder.ServerClick
        If Not LoadBill() Then Exit Sub
        ' The current flag is not checked: an already open bill is saved again with 0 and gets a
        ' new latest person and date.
        oHBL.Obj_HBill.MBLCloseFlag = 0
        SaveNode()
    End Sub

    ''' <summary>Makes a returned job live again: its return flag (ReturnFlag) goes back to 0.</summary>
    Private Sub BtnLiveOrder_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLiveOrder.ServerClick
        If Not LoadBill() Then Exit Sub
        ' Only the flag is reset; ReturnDate and ReturnPersonNo keep their loaded values.
        oHBL.Obj_HBill.ReturnFlag = 0
        SaveNode()
    End Sub

    ''' <summary>Saves a change of the bill's status as its latest change and opens the bill again.</summary>
    Private Sub SaveNode()
        ' The latest person and time are stamped here because SaveData is not called on these
        ' paths.
        oHBL.Obj_HBill.LatestPersonNo = G_objService.LG_GetParaStr(101)
        oHBL.Obj_HBill.LatestDate = Now()
        ' Only the house bill part is saved and the form is not read, so changes typed but not
        ' saved with BtnSave are dropped.
        If oHBL.Obj_HBill.SaveToDB() Then
            lOK = 1
            PageAfterSaveInit(lMyPrimaryKey)
        Else
            m_strErrorMsg = "Save Data Error!" & oHBL.Obj_HBill.ErrorMessage
        End If
    End Sub
#End Region

    ''' <summary>The documents of the job are exchanged (换单): its ChangeDoc step is done now, by the login.</summary>
    Private Sub BtnHD_ServerClick(sender As Object, e As EventArgs) Handles BtnHD.ServerClick
        If Not LoadBill() Then Exit Sub
        ' Flag, date and person are set together; pressing again overwrites the date and person
        ' with those of the new press.
        oHBL.Obj_HBill.ChangeDocFlag = 1
        oHBL.Obj_HBill.ChangeDocDate = Now()
        oHBL.Obj_HBill.ChangeDocPersonNo = G_objService.LG_GetParaStr(101)
        SaveNode()
    End Sub
End Class
