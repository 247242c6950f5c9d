' Edits one truck bill record, chosen by the MainKey request value, through the shared oTruck
' object. On the first request Page_Load loads the record and copies its properties into the form
' controls with ShowFrObj. On save, DoSave copies the controls back with SaveToObj and calls
' SaveToDB. Every load and save first calls SetService with G_objService. A key above zero updates
' an existing bill; any other key inserts a new one.
Imports AWSysBase
Imports AWFMSMain
Imports AWFMSMainBase

Public Class FMSTransportAIRec
    Inherits AWWebSvrCtl.SysPageBase
#Region "web 窗体设计器生成的代码"

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' A new instance is built on every request, so nothing loaded on the first request survives a
    ''' postback; this is why DoSave reloads the record before saving.
    ''' </summary>
    Public oTruck As New AWFMSMain.SvcTruckBill
    ''' <summary>
    ''' Set at the start of every Page_Load, postbacks included, so the save handler sees the key
    ''' the page was opened with; zero or less means a new bill.
    ''' </summary>
    Public lMainKey As Integer

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        oTruck.SetService(G_objService)

        ' Controls are filled only on the first request, so values posted back by the user are not
        ' overwritten before BtnSave's handler reads them through SaveToObj.
        If Not IsPostBack Then

            If lMainKey > 0 Then
                If oTruck.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oTruck.ErrorMessage
                    ' The load error is both stored in m_strErrorMsg and written straight into the
                    ' response.
                    Response.Write(oTruck.ErrorMessage)
                End If

            Else
                ' Without a key, the form shows whatever a freshly constructed oTruck holds.
                ShowFrObj()
            End If
        Else

        End If

        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' The result is always False (Return Nothing in a Boolean function); success or failure shows
    ''' only through m_strErrorMsg and whether PageAfterSaveInit ran.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oTruck.SetService(G_objService)
            ' Reloading first means the object starts from the stored record, and SaveToObj then
            ' overwrites only the properties the form maps.
            If oTruck.LoadFromDB(lMainKey) Then
                SaveToObj()
                If oTruck.SaveToDB Then
                    Dim lreturn As Integer = 0
                    ' Called only after a successful save, with the bill's TruckBillID, an empty
                    ' string and an lreturn of zero.
                    PageAfterSaveInit(oTruck.TruckBillID, "", lreturn)
                Else
                    m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oTruck.ErrorMessage
            End If
        Else

            oTruck.SetService(G_objService)
            ' For a new bill the object is cleared and flagged Add before the form values are
            ' applied, so only the form's values go into the saved record.
            oTruck.ClearData()
            oTruck.ObjStatus = SysConst.SysObjStatusConstants.Add
            SaveToObj()
            If oTruck.SaveToDB Then
                Dim lreturn As Integer = 0
                PageAfterSaveInit(oTruck.TruckBillID, "", lreturn)
            Else
                m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
            End If

        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Copies each oTruck property into its matching control; SaveToObj maps the same pairs in the
    ''' same order in the other direction, so a field added to one method must also be added to the
    ''' other.
    ''' </summary>
    Private Sub ShowFrObj()
        '异动单号
        txtTruckBillCode.Value = oTruck.TruckBillCode
        '状态
        ctStatusTruckFlag.Value = oTruck.StatusTruckFlag
        '操作类型   MD   parcel
        ctTransportType.Value = oTruck.TransportType
        '制单人   取操作员主键
        mtMakingPersonNo.Value = oTruck.MakingPersonNo
        '制单时间
        dtMakingDate.Value = oTruck.MakingDate
        '最后操作人
        mtLatestPersonNo.Value = oTruck.LatestPersonNo
        '最后操作时间
        dtLatestDate.Value = oTruck.LatestDate
        '客户名称  M2	customer	MT
        mtTrkCustomerNo.Value = oTruck.TrkCustomerNo
        '提货地址
        txtCargoAddress.Value = oTruck.CargoAddress
        '客户仓库主键  M2	customer	(txtCompanyNameCH)
        mtCusWearHouseNo.Value = oTruck.CusWearHouseNo
        '客户仓库地址
        txtCusWHAddress.Value = oTruck.CusWHAddress
        '出库人
        mtDisPersonNo.Value = oTruck.DisPersonNo
        '出库时间
        dtDisDate.Value = oTruck.DisDate
        '加工开始日期
        dtProcessFrmDate.Value = oTruck.ProcessFrmDate
        '加工结束日期
        dtProcessToDate.Value = oTruck.ProcessToDate
        '逾期标记
        ctOverFlag.Value = oTruck.OverFlag
        '逾期日期
        dtOverDate.Value = oTruck.OverDate
        '托盘数
        nmTrkQtyCount.Value = oTruck.TrkQtyCount
        '箱数
        nmCarQtyCount.Value = oTruck.CarQtyCount
        '毛重
        nmTrkWeightCount.Value = oTruck.TrkWeightCount
        '体积
        nmTrkVolumnCount.Value = oTruck.TrkVolumnCount
        '客户仓联系电话
        txtTrkTel.Value = oTruck.TrkTel
        '客户仓联系人
        txtTrkLinkMan.Value = oTruck.TrkLinkMan
        '操作员
        mtTrkOPNo.Value = oTruck.TrkOPNo
        '发货时间
        dtSendBegDate.Value = oTruck.SendBegDate
        '签收人
        txtTrkSendName.Value = oTruck.TrkSendName
        '仓储备注
        txtWMSNote.Value = oTruck.WMSNote
        '每日更新
        txtTrkResultDoc.Value = oTruck.TrkResultDoc
        '备注
        txtTruckNote.Value = oTruck.TruckNote
    End Sub
    ''' <summary>
    ''' Writes each control value to oTruck as posted, with no checks; the mapping mirrors ShowFrObj
    ''' pair for pair.
    ''' </summary>
    Private Sub SaveToObj()
        '异动单号
        oTruck.TruckBillCode = txtTruckBillCode.Value
        '状态
        oTruck.StatusTruckFlag = ctStatusTruckFlag.Value
        '操作类型   MD   parcel
        oTruck.TransportType = ctTransportType.Value
        '制单人   取操作员主键
        oTruck.MakingPersonNo = mtMakingPersonNo.Value
        '制单时间
        oTruck.MakingDate = dtMakingDate.Value
        '最后操作人
        oTruck.LatestPersonNo = mtLatestPersonNo.Value
        '最后操作时间
        oTruck.LatestDate = dtLatestDate.Value
        '客户名称  M2	customer	MT
        oTruck.TrkCustomerNo = mtTrkCustomerNo.Value
        '提货地址
        oTruck.CargoAddress = txtCargoAddress.Value
        '客户仓库主键  M2	customer	(txtCompanyNameCH)
        oTruck.CusWearHouseNo = mtCusWearHouseNo.Value
        '客户仓库地址
        oTruck.CusWHAddress = txtCusWHAddress.Value
        '出库人
        oTruck.DisPersonNo = mtDisPersonNo.Value
        '出库时间
        oTruck.DisDate = dtDisDate.Value
        '加工开始日期
        oTruck.ProcessFrmDate = dtProcessFrmDate.Value
        '加工结束日期
        oTruck.ProcessToDate = dtProcessToDate.Value
        '逾期标记
        oTruck.OverFlag = ctOverFlag.Value
        '逾期日期
        oTruck.OverDate = dtOverDate.Value
        '托盘数
        oTruck.TrkQtyCount = nmTrkQtyCount.Value
        '箱数
        oTruck.CarQtyCount = nmCarQtyCount.Value
        '毛重
        oTruck.TrkWeightCount = nmTrkWeightCount.Value
        '体积
        oTruck.TrkVolumnCount = nmTrkVolumnCount.Value
        '客户仓联系电话
        oTruck.TrkTel = txtTrkTel.Value
        '客户仓联系人
        oTruck.TrkLinkMan = txtTrkLinkMan.Value
        '操作员
        oTruck.TrkOPNo = mtTrkOPNo.Value
        '发货时间
        oTruck.SendBegDate = dtSendBegDate.Value
        '签收人
        oTruck.TrkSendName = txtTrkSendName.Value
        '仓储备注
        oTruck.WMSNote = txtWMSNote.Value
        '每日更新
        oTruck.TrkResultDoc = txtTrkResultDoc.Value
        '备注
        oTruck.TruckNote = txtTruckNote.Value
    End Sub
    ''' <summary>
    ''' Runs at the end of every Page_Load, after any loading, and has an empty body.
    ''' </summary>
    Private Sub PrvCheck()

    End Sub
End Class
