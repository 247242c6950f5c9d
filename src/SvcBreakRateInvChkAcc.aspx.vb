' Creates one invoice from a finished check note, limited to the fees at one chosen tax rate.
' Page_Load reads the credit/debit type and check note ID from the request. On first load it fills
' the customer, note and defaults from the check note, and warns when the note has no customer or
' is unfinished. The save handler first confirms that the note has account lines at the chosen
' rate. It then fills and saves a new invoice record and attaches the fee IDs for that rate to it.
' Public fields such as lOK keep the outcome of each request.
Imports System.Web.UI

Imports Tatium
Imports ObneNia.adodb
Imports AWSysBase.SysConst
Imports System.Web
Imports AWSysBase.SysUtils
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWSvcMainBase
Imports AWSysBase
Imports Functions = NPOI.SS.Formula.Functions
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports AWSysPrint.SvcPrintBase
Imports AWSysPrint
Imports AWFMSMain.SvcCBPartBill
Public Class SvcBreakRateInvChkAcc
    Inherits AWWebSvrCtl.SysPageBase

    Public oInvo As New Tatium.AWFinMain.SvcInvoice
    Public oHBL As New AWFMSMain.SvcCBPartBill

    Public lChkAccID As Integer '记录ID
    Public lCDType As Integer '借贷类型
    Public strFeeIDs As String '费用ID
    ''' <summary>
    ''' Starts at -1 on every request. It becomes 0 after a blocking alert and 1 after a successful
    ''' save; it also becomes 1 when no check note ID is given.
    ''' </summary>
    Public lOK As Integer = -1 '成功
    Public strName As String = ""   '客户

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lCDType = G_objService.SB_MyVal(Request.Item("CreditDebitType"))
        lChkAccID = G_objService.SB_MyVal(Request.Item("ChkID"))
        ' This runs on postbacks too, and only for a positive ID; the save handler later replaces
        ' the value with the IDs for the chosen tax rate.
        If lChkAccID > 0 Then
            strFeeIDs = Tatium.AWFinMain.SvcInvoice.GetGetFeeIDsByChkID(G_objService, lChkAccID)
        End If

        If Not IsPostBack Then
            '合并费用开票往往是不确定的，可能是已选的，所以最初没有费用的，需要自己添加相应的费用
            If lChkAccID > 0 Then
                '客户名称的处理
                Dim oChk As New Tatium.AWFinMain.SvcCheckNote
                oChk.SetService(G_objService)
                ' If the note cannot be loaded, the customer and note fields stay empty and no
                ' alert is written.
                If oChk.LoadFromDB(Val(lChkAccID)) Then
                    mtAccountObjectNo.Value = oChk.CheckObjectNo
                    mtoverobject.Value = oChk.CheckObjectNo
                    txtInvoiceNote.Value = oChk.CheckNote
                    ' Both checks can fire on one request, each writing its own alert; the page
                    ' still renders and the defaults below are still set.
                    If oChk.CheckObjectNo = "" Then
                        Response.Write("<script>alert('无有效客户，不可进行开票动作');</script>")
                        lOK = 0
                    End If
                    If oChk.FinishFlag = 0 Then
                        Response.Write("<script>alert('未完成，请先完成后在进行合并开票');</script>")
                        lOK = 0
                    End If
                    Dim sql As String = "  select  distinct TaxRateType from SvcCheckNote inner join  SVCCHECKNOTEDETAIL  on SvcCheckNote.CheckNoteID =SvcCheckNoteDetail.CheckNoteID  "
                    sql &= vbCrLf & "  inner JOIN SVCACCOUNT ON SVCCHECKNOTEDETAIL.ACCOUNTID = SVCACCOUNT.ACCOUNTID where SvcCheckNote.CheckNoteID=" & lChkAccID
                    Dim tbList As DataTable
                    tbList = G_objService.DB_ExecSelectSQLTable(sql, False)
                End If

            Else
                Response.Write("<script>alert('请先添加对账单');</script>")
                lOK = 1
            End If

            ' Login parameter 100 is the same value the save handler stores as the invoice's
            ' DepartmentNo.
            mtKPDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            ctFeeName.Value = 4
            ctInvoiceType.Value = 1 '发票类型
            nmUSDExchangeRate.Value = 1
        Else

        End If
        ' The client-side tax-change hook and the selector parameters are set on every request,
        ' postbacks included.
        ctTaxRate.AttEvents = "onchange|onChangeTax()"

        mtAccountObjectNo.SelPara = "AccountObjectNo"
        mtoverobject.SelPara = "overobject"

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oHBL.SetService(G_objService)
        oInvo.SetService(G_objService)
        '出错情况
        Dim sql As String = "  select  SVCACCOUNT.* from SvcCheckNote inner join  SVCCHECKNOTEDETAIL  on SvcCheckNote.CheckNoteID =SvcCheckNoteDetail.CheckNoteID  "
        ' The tax rate is escaped through SqlLiteralText because it is quoted text; the integer
        ' check note ID is concatenated as is.
        sql &= vbCrLf & "  inner JOIN SVCACCOUNT ON SVCCHECKNOTEDETAIL.ACCOUNTID = SVCACCOUNT.ACCOUNTID where SVCACCOUNT.TaxRateType='" & SqlLiteralText(ctTaxRate.Value) & "' and  SvcCheckNote.CheckNoteID=" & lChkAccID
        Dim tbList As DataTable
        tbList = G_objService.DB_ExecSelectSQLTable(sql, False)
        ' Nothing means the query failed, and zero rows means no account lines carry that rate;
        ' both cases return before any invoice is built.
        If Not tbList Is Nothing Then
            If tbList.Rows.Count > 0 Then
            Else
                Response.Write("<script>alert('无此税率的费用，请重新选择！');</script>")
                lOK = 0
                Return
            End If
        Else
            Response.Write("<script>alert('费用查询有误，请检查！');</script>")
            lOK = 0
            Return
        End If
        oInvo.ClearData(False)
        ' ClearData runs before the record is marked new, so no values from an earlier load leak
        ' into it.
        oInvo.ObjStatus = SysObjStatusConstants.New_Record
        oInvo.TaxRate = ctTaxRate.Value
        oInvo.InvoiceCode = oInvo.FlowNo
        oInvo.HBillID = -1
        oInvo.InnerType = 2
        oInvo.CreditDebitType = lCDType
        '税率
        oInvo.TaxRate = ctTaxRate.Value '税率
        '发票可以申请，创建时为可申请
        oInvo.ApplyFlag = 1
        oInvo.ApplyDate = Now
        oInvo.ApplyPersonNo = G_objService.LG_GetParaStr(101)

        '客户名称的处理
        '设置发票类型  普通发票或增值税发票
        oInvo.InvoiceType = ctInvoiceType.Value
        oInvo.AccountObjectNo = mtAccountObjectNo.Value
        oInvo.OverObject = mtoverobject.Value
        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
        oInvo.InvoiceNote = txtInvoiceNote.Value
        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)
        oInvo.CurrencyType = ctCurrencyType.Value
        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.MakingDate = Now
        oInvo.LatestDate = Now
        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value   '开票账户
        '对账单开票
        Dim oChk As New Tatium.AWFinMain.SvcCheckNote
        oChk.SetService(G_objService)
        ' If the check note does not load, the flow code and the TMS/WMS/FMS flags keep the values
        ' left by ClearData.
        If oChk.LoadFromDB(Val(lChkAccID)) Then
            oInvo.ChkNoteFlowCode = oChk.CheckNoteFlowCode
            oInvo.ISTMSFlag = oChk.ISTMSFlag
            oInvo.ISWMSFlag = oChk.ISWMSFlag
            oInvo.ISFMSFlag = oChk.ISFMSFlag
        End If
        strFeeIDs = ""
        ' The fee IDs are fetched again for the chosen tax rate, because the value from Page_Load
        ' covers the whole note.
        strFeeIDs = Tatium.AWFinMain.SvcInvoice.GetChkBreakFeeIDs(G_objService, lChkAccID, ctTaxRate.Value)
        If strFeeIDs <> "" Then
            ' lOK becomes 1 only when both the save and the fee attachment return True; otherwise
            ' it keeps its earlier value and no alert is written.
            If oInvo.SaveToDB Then
                If oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, lCDType) Then lOK = 1
            End If
        Else
            Response.Write("<script>alert('费用查询有误，请检查！');</script>")
            lOK = 0
            Return

        End If

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value stays inside a quoted SQL literal, e.g. a'b becomes a''b;
    ''' Nothing yields an empty string.
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As Object) As String
        If value Is Nothing Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function
End Class
