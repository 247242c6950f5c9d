''' <summary>
''' Shows the status stages of one bill record, read-only. On the first request, Page_Load reads
''' MainKey from the query string, loads the bill through oHBL and, if that succeeds, ShowFrObj
''' copies the flag, date and person number of each stage into page controls before PageLockForm
''' runs. Both business objects must receive G_objService before any load.
''' </summary>
Public Class FMSTESprocess
    Inherits AWWebSvrCtl.SysPageBase

    Public oHBL As AWFMSMain.SvcCBPartBill = New AWFMSMain.SvcCBPartBill
    Public oOMSLs As AWFMSMain.OMSLSOrder = New AWFMSMain.OMSLSOrder
    ''' <summary>
    ''' The keys are read again from the request on every request, postbacks included, so they never
    ''' depend on page state.
    ''' </summary>
    Public lFatherKey As Integer
    Public lMainKey As Integer
    Public lOBLID As Integer


#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意:以下代码是 Web 窗体设计器所必需的。
        '请勿使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        oHBL.SetService(G_objService)
        oOMSLs.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        lFatherKey = G_objService.SB_MyVal(Request.Item("FatherKey"))
        ' Only the first request loads data. A MainKey of zero or below loads nothing and leaves
        ' the controls empty.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                ' If loading fails, the message goes both to m_strErrorMsg and straight into the
                ' response, and the form is neither filled nor locked.
                If oHBL.LoadFromDB(lMainKey) = True Then
                    ShowFrObj()
                    ' Locking follows filling, so the controls already hold the loaded values when
                    ' they are locked.
                    PageLockForm()
                Else
                    m_strErrorMsg = "Load Data Error!" + oHBL.ErrorMessage
                    Response.Write(oHBL.ErrorMessage)
                End If

            Else

            End If
        Else

        End If
        ' PrvCheck runs on every request, whatever the load result.
        Call PrvCheck()

    End Sub

    ''' <summary>
    ''' Each stage is copied as a flag, a date and a person number. The copy needs a successful
    ''' LoadFromDB first.
    ''' </summary>
    Private Sub ShowFrObj()
        ctAirSeaType.Value = oHBL.Obj_HBill.AirSeaType
        ctImExType.Value = oHBL.Obj_HBill.ImExType
        ctSupplyType.Value = oHBL.Obj_HBill.SupplyType
        ctStatusHBillType.Value = oHBL.Obj_HBill.StatusHBillType
        ctCashFlag.Value = oHBL.Obj_HBill.CashFlag
        dtCashDate.Value = oHBL.Obj_HBill.CashDate
        ctMBLCloseFlag.Value = oHBL.Obj_HBill.MBLCloseFlag
        dtMBLCloseDate.Value = oHBL.Obj_HBill.MBLCloseDate
        mtMBLClosePerNo.Value = oHBL.Obj_HBill.MBLClosePerNo

        ctLockFeeFlag.Value = oHBL.Obj_HBill.LockFeeFlag
        dtLockFeeDate.Value = oHBL.Obj_HBill.LockFeeDate
        mtLockFeePersonNo.Value = oHBL.Obj_HBill.LockFeePersonNo

        ctIOType.Value = oHBL.Obj_HBill.IOType
        dtIODate.Value = oHBL.Obj_HBill.IODate
        mtIOPerNo.Value = oHBL.Obj_HBill.IOPerNo


        ctChFlag.Value = oHBL.Obj_HBill.ChFlag
        dtChDate.Value = oHBL.Obj_HBill.ChDate
        mtChPerNo.Value = oHBL.Obj_HBill.ChPerNo


        ' These customs stages come from Obj_Custom, while customs release below still comes from
        ' Obj_HBill.
        ctCustomRateFlag.Value = oHBL.Obj_Custom.CustomRateFlag
        dtCustomRateDate1.Value = oHBL.Obj_Custom.CustomRateDate
        mtCustomRatePersonNo1.Value = oHBL.Obj_Custom.CustomRatePersonNo

        ctCustomRatePayFlag.Value = oHBL.Obj_Custom.CustomRatePayFlag
        dtCustomRatePayDate1.Value = oHBL.Obj_Custom.CustomRatePayDate
        mtCustomRatePayPersonNo1.Value = oHBL.Obj_Custom.CustomRatePayPersonNo

        ctCusChkFlag1.Value = oHBL.Obj_Custom.CusChkFlag
        dtCustomsInsDate1.Value = oHBL.Obj_Custom.CustomsInsDate
        mtCustomsInsPerNo1.Value = oHBL.Obj_Custom.CustomsInsPerNo

        ctCustomRelFlag.Value = oHBL.Obj_HBill.CustomRelFlag
        dtCustomRelDate1.Value = oHBL.Obj_HBill.CustomRelDate
        mtCustomRelPerNo1.Value = oHBL.Obj_HBill.CustomRelPerNo

        ctOverFlag.Value = oHBL.Obj_HBill.OverFlag
        dtOverDate.Value = oHBL.Obj_HBill.OverDate
        mtOverPerNo.Value = oHBL.Obj_HBill.OverPerNo

        ' Stock-out values come from Obj_Stock.
        ctStockOutFlag.Value = oHBL.Obj_Stock.StockOutFlag
        dtStockOutDate1.Value = oHBL.Obj_Stock.StockOutDate
        mtStockOutPerNo.Value = oHBL.Obj_Stock.StockOutPerNo

        ctFinFlag.Value = oHBL.Obj_HBill.FinFlag
        dtFinDate.Value = oHBL.Obj_HBill.FinDate
        mtFinPerNo.Value = oHBL.Obj_HBill.FinPerNo

    End Sub

    Private Sub PrvCheck()
    End Sub
End Class
