Imports AWSysBase.SysConst
Imports AWCRMBase
Imports AWFinBase
Imports AWFinMain
Imports AWFMSMain
Imports AWSysPrevlige
Imports AWWMSMain
Imports AWSysWeb
Imports AWFMSMainBase
Imports AWTruckBase
Imports AWSysBase.SvcComm
Imports System.IO

Partial Public Class OMSBokingRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Order object shared by every handler in the page: Page_Load and DoSave fill it from the
    ''' database, ShowFrObj copies it to the controls, and SaveToObj copies the controls back before
    ''' SaveToDB. A new page instance is built for each request, so it holds only what the current
    ''' request loaded or set.
    ''' </summary>
    Protected oOMSLS As New AWFMSMain.OMSLSOrder
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Key of the order being edited, read from the MainKey query value on every request. A value
    ''' above zero means edit mode, and DoSave updates that record; otherwise DoSave inserts a new
    ''' one.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Key of an order to copy from, passed as OldKey by the link that BtnCopy opens.
    ''' </summary>
    Public lOldKey As Integer
    Public strCheckForm As String

    #Region " Web 窗体设计器生成的代码 "
    ''' <summary>
    ''' 设计器支持所需的方法 - 不要使用代码编辑器修改
    ''' 此方法的内容。
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        
    End Sub

    '以下占位符声明是 Web 窗体设计器所必需的。
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' 引发 Init 事件，初始化页。
    ''' </summary>
    ''' <param name="e">包含数据的 System.EventArgs。</param>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' CODEGEN: Web 窗体设计器需要该调用。
        '
        InitializeComponent()
    End Sub

    #End Region


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The service must be attached before LoadFromDB, Getbox or ChkJOBVisiable are called on
        ' the order.
        oOMSLS.SetService(G_objService)

        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        lOldKey = G_objService.SB_MyVal(Request("OldKey"))

        ' Controls are filled only on the first request; on a postback they keep their posted
        ' values, which SaveToObj later reads.
        If Not IsPostBack Then
            If lMainKey > 0 Then      '如果有, 直接取值
                If oOMSLS.LoadFromDB(lMainKey) = True Then
                    Dim strbox As String = ""
                    ' Getbox is given strbox for the order's container text, and the value strbox
                    ' holds after the call goes into the hidden container field.
                    oOMSLS.Getbox(lMainKey, strbox)
                    txtAllContainerChar.Value = strbox
                    ShowFrObj()
                    ' When the order is not visible to the current user, the whole form is locked
                    ' first and then only the tab control is unlocked again, so the order of these
                    ' two calls matters.
                    If Not oOMSLS.ChkJOBVisiable(lMainKey) Then
                        Call PageLockForm()
                        CtlTabExt1.Locked = False
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oOMSLS.ErrorMessage
                    Response.Write(oOMSLS.ErrorMessage)
                End If
                ' The PO/SO number is read-only once a record exists; SaveToObj never reads it
                ' back, so an update keeps the stored value.
                txtPOSONo.Locked = True
            Else
                ' A blank new order takes its operator and maker from login parameter 101 and both
                ' operating departments from parameter 100, plus fixed type codes, before being
                ' shown.
                oOMSLS.HOPNo = G_objService.LG_GetParaStr(101)
                oOMSLS.OPDepNo = G_objService.LG_GetParaStr(100)
                oOMSLS.OPDep1No = G_objService.LG_GetParaStr(100)
                oOMSLS.AsignType = 1
                oOMSLS.MakingDate = Now()
                oOMSLS.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOMSLS.OMSTransModeType = 18
                oOMSLS.AirSeaType = 3
                oOMSLS.ImExType = 3
                ShowFrObj()
            End If


            ' Copy mode runs after the branch above, so with MainKey absent the loaded source
            ' record replaces the new-order defaults. Maker, date, counts, order code and PO/SO
            ' are then reset, and because lMainKey stays 0, DoSave will insert a separate record
            ' with a fresh code.
            If lOldKey > 0 Then      '如果有, 直接取值
                If oOMSLS.LoadFromDB(lOldKey) = True Then
                    oOMSLS.MakingDate = Now()
                    oOMSLS.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oOMSLS.QtyCount = 0
                    oOMSLS.WeightCount = 0
                    oOMSLS.VolCount = 0
                    oOMSLS.SmallNum = 0
                    oOMSLS.LSOrderCode = ""
                    oOMSLS.POSONo = ""
                    ShowFrObj()
                End If
            End If


        Else
            '若回发, 恢复前台数值
            
        End If
        ' These lookup settings are applied on every request, postbacks included, because they are
        ' not kept between requests.
        mtCustomerNo.SelPara = "CustomerNo"
        mtAgentNo.SelPara = "AgentNo"
        mtActShipperNo.SelPara = "ActShipperNo"
        mtContactor.SelPara = "Contactor"
        mtContactor1.SelPara = "Contactor1"
        mtContactor2.SelPara = "Contactor2"

        ' Limits the customer lookup to objects linked to the logged-in user's department (login
        ' parameter 100).
        mtCustomerNo.AttSQL = " And MTObject.ObjectNo in (select ObjectNo  from TsObjDepartment where DepartmentNo='" & G_objService.LG_GetParaStr(100) & "')  "
        CtlTabExt1.FormPageIndex = 70131
        ' Tab parameters come from the current key and the control values; on a first load these
        ' are the values ShowFrObj just set, on a postback the posted ones.
        CtlTabExt1.TabPara(0) = lMainKey
        CtlTabExt1.TabPara(1) = ctAirSeaType.Value
        CtlTabExt1.TabPara(2) = ctImExType.Value
        CtlTabExt1.TabPara(3) = ctSupplyType.Value
        
        ' The copy button is unlocked after any form lock, and the permission check runs last so
        ' its decisions override what came before.
        PageUnLockCtrl(BtnCopy)
        PrvCheck()
    End Sub

#Region "&&保存数据到数据库然后返回数据到前台"

    '保存数据到数据库
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Saves in one of two ways, chosen by lMainKey, and reports problems through m_strErrorMsg. On
    ''' success the browser is sent back to this page with MainKey set to the saved order's ID, so
    ''' the next GET reloads the stored data.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oOMSLS.SetService(G_objService)

            ' Marks the object for the update path; the insert path below sets 0 instead.
            oOMSLS.ObjStatus = 2
            ' The record is reloaded first so fields that are not on the form keep their stored
            ' values, and SaveToObj then overwrites only the form fields.
            If oOMSLS.LoadFromDB(lMainKey) = True Then      '获取原有数据, 防止变化的数据丢失
                ' Visibility is checked again on save, so a user who cannot see the order gets a
                ' generic error and nothing is written.
                If Not oOMSLS.ChkJOBVisiable(lMainKey) Then
                    m_strErrorMsg = "Save Data Error!"
                    Exit Function
                End If
                SaveToObj()
                oOMSLS.LatestDate = Now()
                oOMSLS.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If oOMSLS.SaveToDB() = True Then
                    ' The redirect keeps only the page path and adds the new key, so for example a
                    ' copy opened with ?OldKey=12 becomes ?MainKey=<saved ID> after saving.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oOMSLS.OMSLSOrderID & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oOMSLS.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oOMSLS.ErrorMessage
            End If
        Else
            oOMSLS.SetService(G_objService)
            ' The object is reset before the form values are applied, so nothing from earlier in
            ' the request carries into the insert.
            oOMSLS.ClearData(False)
            oOMSLS.ObjStatus = 0
            SaveToObj()
            '制单号
            oOMSLS.LSOrderCode = AWFMSMain.SvcComm.MakeLSCode(G_objService)
            If oOMSLS.SaveToDB() = False Then
                m_strErrorMsg = "Save Data Error!" & oOMSLS.ErrorMessage
            Else
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oOMSLS.OMSLSOrderID & "';</script>")
            End If
        End If

    End Function

    ''' <summary>
    ''' Opens the copy form in a new window with the current key as OldKey; a record that has not
    ''' been saved has no key, so a message box is shown instead.
    ''' </summary>
    Private Sub BtnCopy_ServerClick(sender As Object, e As EventArgs) Handles BtnCopy.ServerClick
        If lMainKey > 0 Then
            Response.Write("<script>window.open('" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?OldKey=" & lMainKey & "',"","");</script>")
        Else
            Response.Write("<script>alert('主键值不存在!');</script>")
        End If
    End Sub

    '从内存中获取值付给前台
    Private Sub ShowFrObj()
        ' Pushes every order property into its matching control. Each field read by SaveToObj must
        ' be shown here too, or a save would write back an empty control value.
        txtShiprevotionNo.Value = oOMSLS.ShiprevotionNo
        txtLSOrderCode.Value = oOMSLS.LSOrderCode
        txtPOSONo.Value = oOMSLS.POSONo
        mtMakingPersonNo.Value = oOMSLS.MakingPersonNo
        mtOPDep1No.Value = oOMSLS.OPDep1No
        dtMakingDate.Value = oOMSLS.MakingDate

        mtCustomerNo.Value = oOMSLS.CustomerNo
        dtDeliveryDate.Value = oOMSLS.DeliveryDate
        mtAgentNo.Value = oOMSLS.AgentNO

        mtContactor.Value = oOMSLS.Contactor
        txtTel.Value = oOMSLS.Tel
        txtFax.Value = oOMSLS.Fax
        txtMail.Value = oOMSLS.Mail


        mtContactor1.Value = oOMSLS.Contactor1
        txtTel1.Value = oOMSLS.Tel1
        txtFax1.Value = oOMSLS.Fax1
        txtMail1.Value = oOMSLS.Mail1

        mtContactor2.Value = oOMSLS.Contactor2
        txtTel2.Value = oOMSLS.Tel2
        txtFax2.Value = oOMSLS.Fax2
        txtMail2.Value = oOMSLS.Mail2


        ctAirSeaType.Value = oOMSLS.AirSeaType
        ctImExType.Value = oOMSLS.ImExType
        ctCargoType.Value = oOMSLS.CargoType
        ctAsignType.Value = oOMSLS.AsignType
        mtActShipperNo.Value = oOMSLS.ActShipperNo

        ctArrCargoType.Value = oOMSLS.ArrCargoType

        mtLodportNo.Value = oOMSLS.LodportNo
        mtMiddlePortNo.Value = oOMSLS.MiddlePortNo
        mtDevportNo.Value = oOMSLS.DevportNo

        ctLineFlag.Value = oOMSLS.LineFlag

        dtETDDate.Value = oOMSLS.ETDDate
        dtETADate.Value = oOMSLS.ETADate

        ctInsurance.Value = oOMSLS.Insurance

        mtOPSessionNo.Value = oOMSLS.OPSessionNo
        nmQtyCount.Value = oOMSLS.QtyCount
        nmWeightCount.Value = oOMSLS.WeightCount
        nmVolCount.Value = oOMSLS.VolCount
        nmSmallNum.Value = oOMSLS.SmallNum

        mtLSOPNo.Value = oOMSLS.LSOPNo
        mtSalesNo.Value = oOMSLS.SalesNo
        mtDepartmentNo.Value = oOMSLS.DepartmentNo

        mtOPDepNo.Value = oOMSLS.OPDepNo
        ctHBLPayType.Value = oOMSLS.HBLPayType
        ctHMstPayModeType.Value = oOMSLS.HMstPayModeType
        ctTradeModeType.Value = oOMSLS.TradeModeType
        txtTepNote.Value = oOMSLS.TepNote
        ctRadomFileFlag.Value = oOMSLS.RadomFileFlag
        ctCustomType.Value = oOMSLS.CustomType
        ctOverType.Value = oOMSLS.OverType

        mtPackageNo.Value = oOMSLS.PackageNo
        txtCustomsNote.Value = oOMSLS.CustomsNote
        txtTrkNote.Value = oOMSLS.TrkNote
        txtWMSNote.Value = oOMSLS.WMSNote
        txtBookingNote.Value = oOMSLS.BookingNote
        txtOPNote.Value = oOMSLS.OPNote
        txtPerSize.Value = oOMSLS.PerSize
        ctSupplyType.Value = oOMSLS.SupplyType
        ctSuperFlag.Value = oOMSLS.SuperFlag
        mtOPDep1No.Value = oOMSLS.OPDep1No
        chkObjTypeIdx.Value = oOMSLS.chkObjTypeIdx
        chkRadomFile.Value = oOMSLS.RadomFile
        mtHOPNo.Value = oOMSLS.HOPNo
        txtCustomerCode.Value = oOMSLS.CustomerCode
        ctFCLFlag.Value = oOMSLS.FCLFlag
        ctOMSTransModeType.Value = oOMSLS.OMSTransModeType
    End Sub

    '将前台的数值存储在内存中
    Private Sub SaveToObj()
        ' Mirrors ShowFrObj but skips the PO/SO number and the container text, so those are never
        ' changed from this form. Any field added to the form must be added to both methods.
        oOMSLS.ShiprevotionNo = txtShiprevotionNo.Value
        oOMSLS.LSOrderCode = txtLSOrderCode.Value
        oOMSLS.MakingPersonNo = mtMakingPersonNo.Value
        oOMSLS.MakingDate = dtMakingDate.Value
        oOMSLS.OPDep1No = mtOPDep1No.Value

        oOMSLS.CustomerNo = mtCustomerNo.Value
        oOMSLS.DeliveryDate = dtDeliveryDate.Value
        oOMSLS.AgentNO = mtAgentNo.Value

        oOMSLS.Contactor = mtContactor.Value
        oOMSLS.Tel = txtTel.Value
        oOMSLS.Fax = txtFax.Value
        oOMSLS.Mail = txtMail.Value

        oOMSLS.Contactor1 = mtContactor1.Value
        oOMSLS.Tel1 = txtTel1.Value
        oOMSLS.Fax1 = txtFax1.Value
        oOMSLS.Mail1 = txtMail1.Value

        oOMSLS.Contactor2 = mtContactor2.Value
        oOMSLS.Tel2 = txtTel2.Value
        oOMSLS.Fax2 = txtFax2.Value
        oOMSLS.Mail2 = txtMail2.Value


        oOMSLS.AirSeaType = ctAirSeaType.Value
        oOMSLS.ImExType = ctImExType.Value
        oOMSLS.CargoType = ctCargoType.Value
        oOMSLS.AsignType = ctAsignType.Value
        oOMSLS.ActShipperNo = mtActShipperNo.Value

        oOMSLS.ArrCargoType = ctArrCargoType.Value

        oOMSLS.LodportNo = mtLodportNo.Value
        oOMSLS.MiddlePortNo = mtMiddlePortNo.Value
        oOMSLS.DevportNo = mtDevportNo.Value
        oOMSLS.LineFlag = ctLineFlag.Value
        oOMSLS.ETDDate = dtETDDate.Value
        oOMSLS.ETADate = dtETADate.Value
        oOMSLS.Insurance = ctInsurance.Value
        oOMSLS.OPSessionNo = mtOPSessionNo.Value
        oOMSLS.QtyCount = nmQtyCount.Value
        oOMSLS.WeightCount = nmWeightCount.Value
        oOMSLS.VolCount = nmVolCount.Value
        oOMSLS.SmallNum = nmSmallNum.Value
        oOMSLS.LSOPNo = mtLSOPNo.Value
        oOMSLS.SalesNo = mtSalesNo.Value
        oOMSLS.DepartmentNo = mtDepartmentNo.Value
        oOMSLS.OPDepNo = mtOPDepNo.Value
        oOMSLS.HBLPayType = ctHBLPayType.Value
        oOMSLS.HMstPayModeType = ctHMstPayModeType.Value
        oOMSLS.TradeModeType = ctTradeModeType.Value
        oOMSLS.TepNote = txtTepNote.Value
        oOMSLS.RadomFileFlag = ctRadomFileFlag.Value

        oOMSLS.CustomType = ctCustomType.Value
        oOMSLS.OverType = ctOverType.Value
        oOMSLS.PackageNo = mtPackageNo.Value
        oOMSLS.CustomsNote = txtCustomsNote.Value
        oOMSLS.TrkNote = txtTrkNote.Value
        oOMSLS.WMSNote = txtWMSNote.Value
        oOMSLS.BookingNote = txtBookingNote.Value
        oOMSLS.OPNote = txtOPNote.Value
        oOMSLS.PerSize = txtPerSize.Value
        oOMSLS.SupplyType = ctSupplyType.Value
        oOMSLS.SuperFlag = ctSuperFlag.Value
        oOMSLS.OPDep1No = mtOPDep1No.Value
        oOMSLS.chkObjTypeIdx = chkObjTypeIdx.Value
        oOMSLS.RadomFile = chkRadomFile.Value
        oOMSLS.HOPNo = mtHOPNo.Value
        oOMSLS.CustomerCode = txtCustomerCode.Value
        oOMSLS.FCLFlag = ctFCLFlag.Value
        oOMSLS.OMSTransModeType = ctOMSTransModeType.Value
    End Sub

#End Region

#Region "&&页面权限检查过程"

    '检查权限并封锁窗口
    '页面权限检查过程()  PrvCheck()
    Private Sub PrvCheck()

        ' Applies the page's permission rules to the form, using page code 70101 and the loaded
        ' order.
        PageChkPrvObject(70101, oOMSLS)

    End Sub
#End Region

End Class
