Imports AWFMSMain

''' <summary>
''' Page for one truck transport record. It reads MainKey (the truck bill key) and HBillID from the
''' request, fills the form from the truck object on the first request, and copies the form back
''' into that object when saved.
''' </summary>
Public Class FMSTransportRec
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' Holds the truck bill being shown or saved. ShowFrObj reads from it and SaveToObj writes to
    ''' it, so it must be loaded or cleared before either call.
    ''' </summary>
    Public oTruck As AWFMSMain.SvcTruckBill = New AWFMSMain.SvcTruckBill
    ''' <summary>
    ''' Used only for its order bill, which supplies the air/sea type when an existing truck bill is
    ''' first shown.
    ''' </summary>
    Public oOBL As SvcCBWholeBill = New SvcCBWholeBill
    '对象
    Public oHBill As AWFMSMain.SvcHBill = New AWFMSMain.SvcHBill
    '订单主键
    Public lOrderBillID As Integer
    ''' <summary>
    ''' Truck bill key from the request. A value above zero means an existing record is edited; zero
    ''' or less means DoSave creates a new one.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Starts as the HBillID request value. When an existing truck bill loads on the first request,
    ''' it is replaced by that bill's own HBillID, so the house bill shown follows the stored
    ''' record.
    ''' </summary>
    Public lHBillID As Integer
    ''' <summary>
    ''' Set to the house bill's import/export type on every request where that bill loads.
    ''' </summary>
    Public ISKC1 As Integer
    Public lOK As Integer = 0

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '将所有客户代码放入此处，以初始化页。
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' The keys are read and the services attached before anything loads. The form is filled only
    ''' on the first request, so postbacks keep user edits. House bill defaults and the user-group
    ''' lock run on every request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''对象的主键
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))
        ' Each business object needs the shared service before any LoadFromDB or SaveToDB call.
        oTruck.SetService(G_objService)
        oOBL.SetService(G_objService)
        oHBill.SetService(G_objService)

        If Not IsPostBack Then
            '进入页面时查询显示下

            If lMainKey > 0 Then
                ' If the load fails, the error is both stored and written straight into the
                ' response, and the form is left unfilled.
                If oTruck.LoadFromDB(lMainKey) Then


                    lOrderBillID = oTruck.OrderBillID
                    lHBillID = oTruck.HBillID

                    If oOBL.Obj_OrderBill.LoadFromDB(lOrderBillID) Then
                        Me.ctAirSeaType.Value = oOBL.Obj_OrderBill.AirSeaType
                    End If

                    ' A positive danger order id sets cargo type to 1; otherwise the cargo type
                    ' control keeps its value.
                    If oHBill.LoadFromDB(lHBillID) AndAlso oHBill.OrderDangerID > 0 Then Me.ctCargoType.Value = 1

                    ' Any non-zero status locks the form. For example, status 0 stays editable and
                    ' status 1 locks.
                    If oTruck.StatusTruckFlag <> 0 Then
                        PageLockForm()
                    End If
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oTruck.ErrorMessage
                    Response.Write(oTruck.ErrorMessage)
                End If
            Else
                ' New record: ShowFrObj copies the unloaded object's values. The code, making date
                ' and maker are then replaced by a generated code, the current time and the user
                ' from parameter 101.
                Call ShowFrObj()
                Me.txtTruckBillCode.Value = oTruck.MakeTruckCode()
                Me.dtMakingDate.Value = Now
                Me.mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
            End If
        End If
        ''' **************默认值处理***********************
        ''获取订单的基本信息
        If oHBill.LoadFromDB(lHBillID) Then
            ' This runs after the first-load block, so the house bill's air/sea type replaces the
            ' one taken from the order bill.
            Me.txtMasterCode.Value = oHBill.MasterCode
            Me.txtBLCode.Value = oHBill.BLCode
            Me.ctAirSeaType.Value = oHBill.AirSeaType
            Me.ctImExType.Value = oHBill.ImExType
            ISKC1 = oHBill.ImExType
        End If
        ''''目的地仓的客户名的联想---2014-10-10-----------------
        Me.mtTrkCustomerNo.SelPara = "TrkCustomerNo"
        ''起运地仓的联系地址，带出电话，发货人，名称，客户
        Me.mtCusWearHouseNo.SelPara = "CusWearHouseNo"


        PrvCheck()

        '''加锁定按钮
        Dim strSQL77 As String
        Dim rs77 As ADODB.Recordset

        ' Finds the current user's group by the employee number in parameter 101. Single quotes
        ' are doubled so the value stays inside the SQL string literal.
        strSQL77 = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" + Replace(G_objService.LG_GetParaStr(101), "'", "''") + "' "
        rs77 = G_objService.DB_ExecSelectSQL(strSQL77, False)
        ' Only the first row is checked. No row leaves the form editable, and group 38 locks it.
        If rs77.EOF = False Then
            If G_objService.SB_MyVal(rs77.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If
        rs77.Close()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()

    End Sub

    ''保存与更新-仓库管理
    Private Function DoSave() As Boolean
        ' An existing record is reloaded before the form is copied in, so fields not on the form
        ' keep their stored values. If that reload fails, nothing is saved and no message is set.
        If lMainKey > 0 Then
            oTruck.SetService(G_objService)
            If oTruck.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                If Not oTruck.SaveToDB Then
                    m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
                Else
                    ' The saved key is passed on as a string so the page can reinitialise on that
                    ' record.
                    Call PageAfterSaveInit(CStr(oTruck.TruckBillID), "", 0)
                End If
            End If
        Else
            oTruck.SetService(G_objService)
            '新建对象
            oTruck.ClearData(False)
            ' ClearData resets the object, and myAdd marks it as new before the form values are
            ' copied in.
            oTruck.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.myAdd
            Call SaveToObj()

            '再生成提单号
            Me.txtTruckBillCode.Value = oTruck.MakeTruckCode

            ' Links the new truck bill to the house bill whose id Page_Load read from the request,
            ' since SaveToObj does not set it.
            oTruck.HBillID = lHBillID

            If Not oTruck.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
            Else
                '对象的主键
                Call PageAfterSaveInit(CStr(oTruck.TruckBillID), "", 0)

            End If

        End If

    End Function

    ''' <summary>
    ''' Copies the same 31 fields that SaveToObj writes back. A field added to one method must be
    ''' added to the other, or it will not survive a save.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtTruckBillCode.Value = oTruck.TruckBillCode
        Me.ctStatusTruckFlag.Value = oTruck.StatusTruckFlag
        Me.ctTransportType.Value = oTruck.TransportType
        Me.mtMakingPersonNo.Value = oTruck.MakingPersonNo
        Me.dtMakingDate.Value = oTruck.MakingDate
        Me.mtLatestPersonNo.Value = oTruck.LatestPersonNo
        Me.dtLatestDate.Value = oTruck.LatestDate
        Me.mtTrkCustomerNo.Value = oTruck.TrkCustomerNo
        Me.mtCusWearHouseNo.Value = oTruck.CusWearHouseNo
        Me.mtDisPersonNo.Value = oTruck.DisPersonNo
        Me.dtDisDate.Value = oTruck.DisDate
        Me.dtProcessFrmDate.Value = oTruck.ProcessFrmDate
        Me.dtProcessToDate.Value = oTruck.ProcessToDate
        Me.ctOverFlag.Value = oTruck.OverFlag
        Me.dtOverDate.Value = oTruck.OverDate
        Me.nmTrkQtyCount.Value = oTruck.TrkQtyCount
        Me.nmCarQtyCount.Value = oTruck.CarQtyCount
        Me.nmTrkWeightCount.Value = oTruck.TrkWeightCount
        Me.nmTrkVolumnCount.Value = oTruck.TrkVolumnCount
        Me.txtTrkTel.Value = oTruck.TrkTel
        Me.txtTrkLinkMan.Value = oTruck.TrkLinkMan
        Me.mtTrkOPNo.Value = oTruck.TrkOPNo
        Me.dtSendBegDate.Value = oTruck.SendBegDate
        Me.txtTrkSendName.Value = oTruck.TrkSendName
        Me.txtWMSNote.Value = oTruck.WMSNote
        Me.txtTrkResultDoc.Value = oTruck.TrkResultDoc
        Me.txtTruckNote.Value = oTruck.TruckNote
        Me.dtActDepDate.Value = oTruck.ActDepDate
        Me.nmBadQty.Value = oTruck.BadQty
        Me.txtLoadingAddress.Value = oTruck.LoadingAddress
        Me.txtSendingAddress.Value = oTruck.SendingAddress

    End Sub

    ''' <summary>
    ''' Leaves HBillID and OrderBillID untouched; they come from the database load or from DoSave.
    ''' </summary>
    Private Sub SaveToObj()
        oTruck.TruckBillCode = Me.txtTruckBillCode.Value
        oTruck.StatusTruckFlag = Me.ctStatusTruckFlag.Value
        oTruck.TransportType = Me.ctTransportType.Value
        oTruck.MakingPersonNo = Me.mtMakingPersonNo.Value
        oTruck.MakingDate = Me.dtMakingDate.Value
        oTruck.LatestPersonNo = Me.mtLatestPersonNo.Value
        oTruck.LatestDate = Me.dtLatestDate.Value
        oTruck.TrkCustomerNo = Me.mtTrkCustomerNo.Value
        oTruck.CusWearHouseNo = Me.mtCusWearHouseNo.Value
        oTruck.DisPersonNo = Me.mtDisPersonNo.Value
        oTruck.DisDate = Me.dtDisDate.Value
        oTruck.ProcessFrmDate = Me.dtProcessFrmDate.Value
        oTruck.ProcessToDate = Me.dtProcessToDate.Value
        oTruck.OverFlag = Me.ctOverFlag.Value
        oTruck.OverDate = Me.dtOverDate.Value
        oTruck.TrkQtyCount = Me.nmTrkQtyCount.Value
        oTruck.CarQtyCount = Me.nmCarQtyCount.Value
        oTruck.TrkWeightCount = Me.nmTrkWeightCount.Value
        oTruck.TrkVolumnCount = Me.nmTrkVolumnCount.Value
        oTruck.TrkTel = Me.txtTrkTel.Value
        oTruck.TrkLinkMan = Me.txtTrkLinkMan.Value
        oTruck.TrkOPNo = Me.mtTrkOPNo.Value
        oTruck.SendBegDate = Me.dtSendBegDate.Value
        oTruck.TrkSendName = Me.txtTrkSendName.Value
        oTruck.WMSNote = Me.txtWMSNote.Value
        oTruck.TrkResultDoc = Me.txtTrkResultDoc.Value
        oTruck.TruckNote = Me.txtTruckNote.Value
        oTruck.ActDepDate = Me.dtActDepDate.Value
        oTruck.BadQty = Me.nmBadQty.Value
        oTruck.SendingAddress = Me.txtSendingAddress.Value
        oTruck.LoadingAddress = Me.txtLoadingAddress.Value

    End Sub

    Private Sub PrvCheck()

    End Sub
End Class
