' Edits one warehouse in/out record (oInMain) and its single item line (oInItem), using a house
' bill (OBL) and an order (oms) as the source of default values. On first load, a positive key
' loads the stored record and item into the controls. A new record is instead prefilled from the
' bill, the order, the session user and the current time. Saving copies the controls back into the
' objects and saves the main record first. The item is then saved under the resulting main ID, and
' a stored procedure and bill refresh run afterwards. Each business object gets SetService before
' it is loaded or saved.
Imports System.Data.SqlClient
Imports System
Imports AWSysBase.SysConst


Public Class FMSWMSInMainIm
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtInMainFlowNo As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtHBillCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInItemCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtWareHouseNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctAirSeaType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctImExType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctFCLLCLFalg As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctInMainType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtManifestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmInItemQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmInItemWT As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmInItemVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtLocationNo As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmPreQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmPreWT As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmPreVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctInOutFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtInMainDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmTotalQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTotalWt As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTotalVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtPackageNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmBadQtyCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents dtATADate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtMark As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInMainNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtWearHouseSize As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtPackageNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtBadQtyNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtWHDescNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' These objects are rebuilt on every request, so on postback their values come only from the
    ''' controls or from a fresh LoadFromDB in DoSave and SaveToInItem.
    ''' </summary>
    Public oInMain As New Tatium.AWWMSMain.WMSInMain
    Public oInItem As New Tatium.AWWMSMain.WMSInItem
    Public OBL As New AWFMSMain.SvcCBPartBill
    Public oms As New AWFMSMain.OMSLSOrder
    ''' <summary>
    ''' HBID and lIOType are filled in Page_Load on every request, postbacks included, so DoSave can
    ''' still read lIOType when it runs.
    ''' </summary>
    Public lInItemID As Integer
    Public HBID As Integer
    Public lIOType As Integer

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要使用代码编辑器修改此过程
        '此过程的内容始终与 Web 窗体设计器中的内容相同
        InitializeComponent()
    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        oInMain.SetService(G_objService)
        oInItem.SetService(G_objService)
        OBL.SetService(G_objService)
        oms.SetService(G_objService)
        HBID = G_objService.SB_MyVal(Request("HBillID"))
        lIOType = G_objService.SB_MyVal(Request("IOType"))
        Dim lItemID As Integer = G_objService.SB_MyVal(Request("ItemID"))
        '对于新创建的记录，调用Init程序
        If Not (IsPostBack) Then
            ' m_lKeyID comes from the base page; a positive value means an existing record is
            ' being edited, and anything else is treated as a new one.
            If m_lKeyID > 0 Then
                lInItemID = oInMain.GetInItemID(m_lKeyID)
                If oInMain.LoadFromDB(m_lKeyID) Then
                    '装入控件
                    ShowFrObj()
                    ' Once a loaded record carries a bill code, that code can no longer be edited
                    ' on this page.
                    If txtHBillCode.Value <> "" Then
                        txtHBillCode.Locked = True
                    End If
                    ' A stored in/out flag of False on a page opened with IOType 1 locks the whole
                    ' form.
                    If oInMain.InOutFlag = False And lIOType = 1 Then
                        PageLockForm()
                    End If
                    ' The item that is shown is the one named by ItemID in the query string; the
                    ' ID looked up from the main record is replaced before it is used.
                    lInItemID = lItemID
                    If oInItem.LoadFromDB(lInItemID) Then
                        ShowInItem()
                    End If
                    ' For existing records the pre quantity, weight and volume always come from
                    ' the bill, and are filled only when the bill loads.
                    If OBL.LoadFromDB(HBID) Then
                        '暂时数据使用提单信息


                        nmPreQty.Value = OBL.Obj_HBill.PreQty
                        nmPreWT.Value = OBL.Obj_HBill.PreWT
                        nmPreVol.Value = OBL.Obj_HBill.PreVol

                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
                    Response.Write(oInMain.ErrorMessage)
                End If
            Else
                ' A new record opened with IOType 1 gets its bill code from the bill, so the field
                ' is locked.
                If lIOType = 1 Then
                    txtHBillCode.Locked = True
                End If
                If OBL.LoadFromDB(HBID) Then
                    '暂时数据使用提单信息
                    nmPreQty.Value = OBL.Obj_HBill.PreQty
                    nmPreWT.Value = OBL.Obj_HBill.PreWT
                    nmPreVol.Value = OBL.Obj_HBill.PreVol
                    ' The bill's MasterCode reaches txtHBillCode through ShowInItem, and
                    ' SaveInItem later reads it back from that field so that SetItemHBLID can
                    ' resolve it at save time.
                    oInItem.HBillCode = OBL.Obj_HBill.MasterCode
                    oInMain.AirSeaType = OBL.Obj_HBill.AirSeaType
                    oInMain.ImExType = OBL.Obj_HBill.ImExType
                    ' The full/less-than-container flag is copied only when the order linked to
                    ' the bill loads; otherwise it keeps the object's default.
                    If oms.LoadFromDB(OBL.Obj_HBill.OMSLSOrderID) Then
                        oInMain.FCLLCLFalg = oms.FCLFlag
                    End If
                    ' ImExType 0 takes quantity, weight and volume from the bill's quantity
                    ' object; any other value, e.g. 1, copies PreQty/PreWT/PreVol instead.
                    If OBL.Obj_HBill.ImExType = 0 Then
                        '入库 取订单信息
                        oInItem.InItemQty = OBL.Obj_Quantity.QuantityCount
                        oInItem.InItemWt = OBL.Obj_Quantity.WeightCount
                        oInItem.InItemVol = OBL.Obj_Quantity.VolumnCount
                    Else
                        '出库 取提单信息
                        oInItem.InItemQty = OBL.Obj_HBill.PreQty
                        oInItem.InItemWt = OBL.Obj_HBill.PreWT
                        oInItem.InItemVol = OBL.Obj_HBill.PreVol
                    End If
                    ShowInItem()

                End If
                ' Session parameter 101 is used as the maker here and as LatestPersonNo and the
                ' employee number in the group query below.
                oInMain.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInMain.MakingDate = Now
                oInMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInMain.InMainDate = Now
                ' This runs after the defaults are set so the controls show them; ShowInItem has
                ' already run above for the item fields.
                ShowFrObj()
            End If
        End If
        ''存仓实操

        If lIOType = 1 Then
            dtATADate.Visible = False
        End If
        m_lInputChkIdx = 5009
        Dim strSQL As String
        '查询操作人员是否是出纳
        strSQL = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "

        Dim oRS As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        ' Only the first returned group row is checked; if there is no row, the form is left as it
        ' is.
        If Not oRS.EOF Then
            '是出纳锁定入库操作
            If G_objService.SB_MyVal(oRS.Fields("UserGroupNo").Value) = 38 Then
                ' A group number of 38 locks the form regardless of IOType or whether the record
                ' is new.
                PageLockForm()
            Else
            End If
        End If


        'Put user code to initialize the page here
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' For an existing key the stored record is reloaded first, so fields with no control keep
    ''' their database values before the form's values overwrite the rest. The item is saved only
    ''' after the main record saves, because it needs the new InMainID.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim lInMainID As Integer

        oInMain.SetService(G_objService)
        If m_lKeyID > 0 Then
            If oInMain.LoadFromDB(m_lKeyID) = False Then
                m_strErrorMsg = oInMain.ErrorMessage
                Return False
            Else
                SaveToObj()
                ' Edited records are marked Audited and stamped with the current time and the
                ' session user, overriding the values just copied from the controls.
                oInMain.ObjStatus = SysObjStatusConstants.SysObjStatus_Audited
                oInMain.LatestDate = Now
                oInMain.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If oInMain.SaveToDB Then

                    lInMainID = oInMain.InMainID
                    SaveToInItem(lInMainID)
                    PageAfterSaveInit(oInMain.InMainID, "", 0)
                End If
            End If
        Else
            SaveToObj()
            oInMain.WMSInnerType = 0
            oInMain.InOutFlag = lIOType
            ' The flow number is generated only for new records, at save time; before that, the
            ' flow number field shows whatever the new object holds.
            oInMain.InMainFlowNo = AWFMSMain.SvcComm.MakeInMainFlowNo(G_objService)
            oInMain.ObjStatus = 0
            If oInMain.SaveToDB Then
                lInMainID = oInMain.InMainID
                SaveToInItem(lInMainID)
                PageAfterSaveInit(oInMain.InMainID, "", 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' BLIDNEW is resolved from the text box before the item is loaded, and BLIDOld from the stored
    ''' code after loading. This order matters: calling SaveInItem first would overwrite HBillCode
    ''' and make the two IDs equal.
    ''' </summary>
    Private Sub SaveToInItem(ByVal lInMainID As Integer)
        Dim BLIDNEW As Integer = -1
        Dim BLIDOld As Integer = -1

        oInItem.SetService(G_objService)
        ' The item ID is looked up again from the main ID because lInItemID set in Page_Load does
        ' not survive a postback.
        lInItemID = oInMain.GetInItemID(lInMainID)
        '获取提单ID
        BLIDNEW = oInItem.SetItemHBLID(txtHBillCode.Value)

        If lInItemID > 0 Then
            If oInItem.LoadFromDB(lInItemID) Then
                oInItem.ObjStatus = SysObjStatusConstants.SysObjStatus_Audited
                BLIDOld = oInItem.SetItemHBLID(oInItem.HBillCode)
                SaveInItem()
            End If
        Else

            ' When there is no existing item, BLIDOld stays -1, and the new item is linked to the
            ' main record after its fields are copied from the form.
            oInItem.ObjStatus = 0
            SaveInItem()
            oInItem.InMainID = lInMainID
        End If
        ' HBillID is always replaced by the ID resolved from the text box, overriding whatever was
        ' loaded.
        oInItem.HBillID = BLIDNEW

        If oInItem.SaveToDB Then
            '更新货物集装箱
            G_objService.DB_ExecSelectSQLTable("exec [dbo].[AW_CaculateWMSType] " & oInItem.HBillID & "," & oInItem.InItemID, False)
            oInItem.UpdateInfo(oInItem.HBillID, lInMainID)
            ' If the bill changed, e.g. from 12 to 15, UpdateInfo runs for 15 and then for 12 so
            ' both bills are refreshed; for a new item BLIDOld is -1, so this also runs unless
            ' BLIDNEW is -1.
            If BLIDNEW <> BLIDOld Then
                oInItem.UpdateInfo(BLIDOld, lInMainID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the main record into the controls. Flow number and totals are display-only: SaveToObj
    ''' does not write them back.
    ''' </summary>
    Private Sub ShowFrObj()
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtMakingPersonNo.Value = oInMain.MakingPersonNo
        dtMakingDate.Value = oInMain.MakingDate
        mtWareHouseNo.Value = oInMain.WareHouseNo
        mtLatestPersonNo.Value = oInMain.LatestPersonNo
        dtLatestDate.Value = oInMain.LatestDate
        ctAirSeaType.Value = oInMain.AirSeaType
        ctImExType.Value = oInMain.ImExType
        ctFCLLCLFalg.Value = oInMain.FCLLCLFalg
        ctInMainType.Value = oInMain.InMainType
        dtInMainDate.Value = oInMain.InMainDate
        nmTotalQty.Value = oInMain.TotalQty
        nmTotalWt.Value = oInMain.TotalWt
        nmTotalVol.Value = oInMain.TotalVol
        txtMark.Value = oInMain.Mark
        mtDepartmentNo.Value = oInMain.DepartmentNo
        txtInMainNote.Value = oInMain.InMainNote
        dtManifestDate.Value = oInMain.ManifestDate
        dtATADate.Value = oInMain.ATADate



    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj for the editable fields; DoSave calls it after any reload so the form wins
    ''' over stored values.
    ''' </summary>
    Private Sub SaveToObj()
        oInMain.MakingPersonNo = mtMakingPersonNo.Value
        oInMain.MakingDate = dtMakingDate.Value
        oInMain.WareHouseNo = mtWareHouseNo.Value
        oInMain.LatestPersonNo = mtLatestPersonNo.Value
        oInMain.LatestDate = dtLatestDate.Value
        oInMain.AirSeaType = ctAirSeaType.Value
        oInMain.ImExType = ctImExType.Value
        oInMain.FCLLCLFalg = ctFCLLCLFalg.Value
        oInMain.InMainType = ctInMainType.Value
        oInMain.InMainDate = dtInMainDate.Value
        oInMain.Mark = txtMark.Value
        oInMain.DepartmentNo = mtDepartmentNo.Value
        oInMain.InMainNote = txtInMainNote.Value
        oInMain.ManifestDate = dtManifestDate.Value
        oInMain.ATADate = dtATADate.Value
    End Sub

    ''' <summary>
    ''' ShowInItem and SaveInItem move the same twelve item fields in opposite directions, so a
    ''' field added to one needs adding to the other.
    ''' </summary>
    Private Sub ShowInItem()
        txtHBillCode.Value = oInItem.HBillCode
        txtInItemCode.Value = oInItem.InItemCode
        nmInItemQty.Value = oInItem.InItemQty
        nmInItemWT.Value = oInItem.InItemWt
        nmInItemVol.Value = oInItem.InItemVol
        txtLocationNo.Value = oInItem.LocationNo
        mtPackageNo.Value = oInItem.PackageNo
        nmBadQtyCount.Value = oInItem.BadQtyCount
        txtWearHouseSize.Value = oInItem.WarehouseSize
        txtPackageNote.Value = oInItem.PackageNote
        txtBadQtyNote.Value = oInItem.BadQtyNote
        txtWHDescNote.Value = oInItem.WHDescNote

    End Sub

    ''' <summary>
    ''' SaveToInItem calls this only after reading the old bill code from the loaded item.
    ''' </summary>
    Private Sub SaveInItem()
        oInItem.HBillCode = txtHBillCode.Value
        oInItem.InItemCode = txtInItemCode.Value
        oInItem.InItemQty = nmInItemQty.Value
        oInItem.InItemWt = nmInItemWT.Value
        oInItem.InItemVol = nmInItemVol.Value
        oInItem.LocationNo = txtLocationNo.Value
        oInItem.PackageNo = mtPackageNo.Value
        oInItem.BadQtyCount = nmBadQtyCount.Value
        oInItem.WarehouseSize = txtWearHouseSize.Value
        oInItem.PackageNote = txtPackageNote.Value
        oInItem.BadQtyNote = txtBadQtyNote.Value
        oInItem.WHDescNote = txtWHDescNote.Value
    End Sub
End Class
