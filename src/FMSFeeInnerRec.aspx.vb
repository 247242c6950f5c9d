Imports AWWebSvrCtl
Imports ADODB
Imports AWSysBase
Imports System.Data
Imports System
Imports Newtonsoft.Json
Imports System.Runtime.CompilerServices

Public Class FMSFeeInnerRec
        Inherits SysPageBase
        Public oFinFee As New Fennoza.AWFinMain.FinFee
        Public oHBill As New AWFMSMain.SvcCBPartBill
        Public omte As New Tatium.AWSysPrevlige.MTEmployee
        Public lMainKey As Integer
        Public lHBillID As Integer
        Public dtETD As Date
        Dim lCreditDebitType As Integer
        Dim lAccountType As Integer
        Dim laccID As Integer

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            ' Every query value goes through SB_MyVal, and an absent MainKey, HBillID or accID
            ' ends up at 0 or below. The MainKey value then picks between editing an existing fee
            ' and preparing a new one.
            lMainKey = G_objService.SB_MyVal(Request("MainKey"))
            lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
            lAccountType = G_objService.SB_MyVal(Request("AccountType"))
            lHBillID = G_objService.SB_MyVal(Request("HBillID"))
            oFinFee.SetService(G_objService)
            oHBill.SetService(G_objService)
            omte.SetService(G_objService)
            ' The bill is loaded on every request, postbacks included, because its ETDDate and
            ' DepartmentNo are read further down.
            oHBill.LoadFromDB(lHBillID)
            G_objService.Sys_WriteDebug("Me.IsPostBack", Me.IsPostBack)
            If Not Me.IsPostBack Then
                If lMainKey > 0 Then
                    ' Editing path: the page is filled from the stored fee. On a failed load, the
                    ' error text is written straight into the response and no fields are shown.
                    If oFinFee.LoadFromDB(lMainKey) = True Then
                        ' The loaded fee's own HBillID replaces the one from the query string.
                        ' DoSave reads the query string again and does not use this value.
                        lHBillID = oFinFee.Obj_Acc.HBillID
                        ShowFrObj()
                    Else
                        m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                        Response.Write(oFinFee.ErrorMessage)
                    End If

                Else
                    ' New-fee path: the fee starts in the bill's department as its cost branch,
                    ' with an exchange rate of 1 unless a source fee is found below.
                    oFinFee.Obj_Acc.MakingDate = Now
                    oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                    omte.LoadFromDB(G_objService.LG_GetParaStr(101))
                    oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                    oFinFee.Obj_Acc.CostBranchNo = oHBill.Obj_HBill.DepartmentNo
                    oFinFee.Obj_Acc.AccountType = lAccountType
                    oFinFee.Obj_Acc.ExchangeRate = 1

                    ' When accID names an existing fee, its fee type, currency, cost center, unit
                    ' price and total are copied as a template, and InnerFeeType is set to 2.
                    laccID = G_objService.SB_MyVal(Request("accID"))
                    Dim oFinFee1 As New Fennoza.AWFinMain.FinFee
                    oFinFee1.SetService(G_objService)
                    If oFinFee1.LoadFromDB(laccID) = True Then

                        oFinFee.Obj_Acc.MakingDate = Now
                        oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                        oFinFee.Obj_Acc.InnerFeeType = 2
                        oFinFee.Obj_Acc.FeeTypeNo = oFinFee1.Obj_Acc.FeeTypeNo
                        oFinFee.Obj_Acc.CurrencyType = oFinFee1.Obj_Acc.CurrencyType

                        oFinFee.Obj_Acc.Costcenter = oFinFee1.Obj_Acc.Costcenter
                        Dim xrs As Recordset
                        ' Rows are sorted by ExchDate descending, so only the newest rate for this
                        ' department and target currency is used. With no such row, the source
                        ' fee's own rate is kept.
                        xrs = G_objService.DB_ExecSelectSQL("select ExchRate from TsExchRate where DepartmentNo='" & Replace(G_objService.LG_GetParaStr(100), "'", "''") & "' and CurrTo=" & oFinFee1.Obj_Acc.CurrencyType & " order by ExchDate desc", False)
                        If Not xrs.EOF Then
                            oFinFee.Obj_Acc.ExchangeRate = xrs.Fields("ExchRate").Value
                        Else
                            oFinFee.Obj_Acc.ExchangeRate = oFinFee1.Obj_Acc.ExchangeRate
                        End If
                        oFinFee.Obj_Acc.UnitPrice = oFinFee1.Obj_Acc.UnitPrice
                        oFinFee.Obj_Acc.TotalFeeAmount = oFinFee1.Obj_Acc.TotalFeeAmount

                    End If
                    ShowFrObj()
                End If
            Else

            End If
            ' An AccountType of 3 stops the user from changing the account type.
            If oFinFee.Obj_Acc.AccountType = 3 Then
                ctAccountType.Locked = True
            End If
            If oFinFee.Obj_Acc.InnerFeeType <> 0 Then
            End If

            If oFinFee.Obj_Acc.CheckFlag <> 0 Or oFinFee.Obj_Acc.PayFlag <> 0 Or oFinFee.Obj_Acc.PrintFlag <> 0 Or oFinFee.Obj_Acc.OverFlag <> 0 Or oFinFee.Obj_Acc.FinOverFlag <> 0 Or oFinFee.Obj_Acc.FinCloseFlag <> 0 Then
            End If
            dtETD = oHBill.Obj_HBill.ETDDate
            ' Changing the currency runs the client-side GetExchRate() function.
            ctCurrencyType.AttEvents = "onchange|GetExchRate()"
            Dim strSQL As String
            strSQL = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
            Dim rsStr As Recordset
            ' Only the first UserGroupNo row returned is checked. A value of 29 unlocks the
            ' department picker.
            rsStr = G_objService.DB_ExecSelectSQL(strSQL, False)
            If Not rsStr.EOF Then
                If G_objService.SB_MyVal(rsStr.Fields("UserGroupNo").Value) = 29 Then
                    Me.mtDepartmentNo.Locked = False
                End If
            End If


        End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Saves a new fee as two records: the one entered on the form, and a second with the
    ''' debit/credit side reversed. Every exit leaves the return value at False.
    ''' </summary>
    Private Function DoSave() As Boolean
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))
        ' This local SvcHBill hides the page-level oHBill field and is used only to check the
        ' deleted flag.
        Dim oHBill As New AWFMSMain.SvcHBill
        oHBill.SetService(G_objService)
        oHBill.LoadFromDB(lHBillID)
        ' If the bill has been deleted since the page opened, an alert is shown and nothing is
        ' saved.
        If oHBill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Exit Function
        End If
        ' Page_Load runs before this click handler, so lMainKey reflects the current request. An
        ' existing fee is never re-saved here; the page just re-initialises with its key.
        If lMainKey > 0 Then
            PageAfterSaveInit(CStr(lMainKey), "", 0)
            Exit Function
        End If
        oFinFee.SetService(G_objService)
        ' The object is cleared, so the saved record contains only the form values from SaveToObj
        ' plus the HBillID set on both sub-objects.
        oFinFee.ClearData()
        oFinFee.Obj_Acc.MakingDate = Now
        oFinFee.ObjStatus = SysConst.SysObjStatusConstants.NEW_VALUE
        SaveToObj()
        oFinFee.Obj_Fee.HBillID = lHBillID
        oFinFee.Obj_Acc.HBillID = lHBillID
        If oFinFee.SaveToDB = False Then
            m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
            Exit Function
        End If
        ' The object is marked new again before the second record is built from the same fields.
        oFinFee.ObjStatus = SysConst.SysObjStatusConstants.NEW_VALUE
        '匹配相同实体科目，公司科目
        If oFinFee.Obj_Acc.CreditDebitType = 0 Then
            oFinFee.Obj_Acc.CreditDebitType = 1
        Else
            oFinFee.Obj_Acc.CreditDebitType = 0
        End If
        Dim strcostcenter As String = ""
        Dim str As String = "select MTProfitCenter.ProfitCenterNo,MTProfitCenter.DepartmentNo from MTObject "
        str += " left join MTProfitCenter on MTProfitCenter.ProfitCenterNo=MTObject.ProfitCenterNo where ObjectNo ='" + Replace(oFinFee.Obj_Acc.FeeObjectNo, "'", "''") + "'"
        Dim selTB As DataTable = G_objService.DB_ExecSelectSQLTable(str, False)
        If selTB IsNot Nothing Then
            If selTB.Rows.Count > 0 Then
                ' The original cost center is kept only when the fee object has a row in MTObject.
                ' The second record then takes that object's profit center and department.
                ' Example: object X under profit center P2 in department D2, with form cost center
                ' P1, gives Costcenter P2, DepartmentNo D2, and FeeObjectNo set to the first
                ' object found under P1.
                strcostcenter = oFinFee.Obj_Acc.Costcenter
                oFinFee.Obj_Acc.Costcenter = selTB.Rows(0).Item("ProfitCenterNo").ToString
                oFinFee.Obj_Acc.DepartmentNo = selTB.Rows(0).Item("DepartmentNo").ToString

            End If
        End If
        str = "Select top 1 ObjectNo from MTObject where ProfitCenterNo='" + Replace(strcostcenter, "'", "''") + "'"
        selTB = G_objService.DB_ExecSelectSQLTable(str, False)
        If selTB IsNot Nothing Then
            If selTB.Rows.Count > 0 Then
                oFinFee.Obj_Acc.FeeObjectNo = selTB.Rows(0).Item("ObjectNo").ToString
            End If
        End If

        ' The OrderFeeID held after the first save is copied into Out5ID on the second record.
        oFinFee.Obj_Fee.Out5ID = oFinFee.Obj_Fee.OrderFeeID
        ' Only the second record is saved with confirmation date, flag and person filled in.
        oFinFee.Obj_Acc.ConfirmDate = Now
        oFinFee.Obj_Acc.ConfirmFlag = 1
        oFinFee.Obj_Acc.ConfirmPersonNo = G_objService.LG_GetParaStr(101)
        oFinFee.Obj_Acc.MakingDate = Now
        If oFinFee.SaveToDB = False Then
            m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
            Exit Function
        End If
        ' The page re-initialises with the OrderFeeID held after the second save.
        PageAfterSaveInit(CStr(oFinFee.Obj_Fee.OrderFeeID), "", 0)
    End Function
    ''' <summary>
    ''' Copies the fee's account fields into the form controls. SaveToObj does the reverse.
    ''' </summary>
    Private Sub ShowFrObj()
        mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        mtFeeMakingPersonNo.Value = oFinFee.Obj_Acc.MakingPersonNo
        mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        ctAccountType.Value = oFinFee.Obj_Acc.AccountType
        ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType

        mtCostCenter.Value = oFinFee.Obj_Acc.Costcenter
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo
        ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        nmAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount
        ' Only an InnerFeeType of 1 shows the print flag as set. Values 0 and 2 both show 0, so a
        ' fee loaded with 0 is saved back as 2 by SaveToObj.
        If oFinFee.Obj_Acc.InnerFeeType = 1 Then
            ctIsPrintFlag.Value = 1
        Else
            ctIsPrintFlag.Value = 0
        End If
        txtOrderFeeNote.Value = oFinFee.Obj_Acc.AccountNote
    End Sub
    Private Sub ShowFrObj1()

    End Sub
    ''' <summary>
    ''' Reads the form controls into the fee's account fields before saving.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = ctAccountType.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value

        oFinFee.Obj_Acc.Costcenter = mtCostCenter.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value

        ' The entered amount becomes both the unit price and the total, with the unit count fixed
        ' at 1. For example, an amount of 250 gives UnitPrice 250, Unit 1 and TotalFeeAmount 250.
        oFinFee.Obj_Acc.UnitPrice = nmAmount.Value
        oFinFee.Obj_Acc.Unit = 1
        oFinFee.Obj_Acc.TotalFeeAmount = nmAmount.Value
        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
        ' A print flag of 0 maps to InnerFeeType 2, and any other value maps to 1.
        If ctIsPrintFlag.Value = 0 Then
            oFinFee.Obj_Acc.InnerFeeType = 2
        Else
            oFinFee.Obj_Acc.InnerFeeType = 1
        End If
    End Sub
End Class
