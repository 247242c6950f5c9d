Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports AWWebSvrCtl
Imports Fennoza.AWFinMain
Imports AWFMSMainBase
Imports AWFMSMain

''' <summary>
''' Code-behind for a page that shows one fee record and lets the user add or edit it under a parent
''' bill; amounts are kept negated in storage and shown positive on the form.
''' </summary>
Public Class FMSFeePreRec
    Inherits SysPageBase
    ''' <summary>
    ''' A new FinFee is built on each request, so on a postback it holds no loaded data until DoSave
    ''' loads or clears it.
    ''' </summary>
    Public oFinFee As New FinFee
    Public lMainKey As Integer
    Public lHBillID As Integer
    Dim lCreditDebitType As Integer
    Dim lAccountType As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These three values are read on every request, postbacks included, so DoSave can tell
        ' editing (MainKey above zero) from adding.
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        lCreditDebitType = G_objService.SB_MyVal(Request.Item("CreditDebitType"))
        lAccountType = G_objService.SB_MyVal(Request.Item("AccountType"))
        oFinFee.SetService(G_objService)
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oFinFee.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFinFee.ErrorMessage
                    Response.Write(oFinFee.ErrorMessage)
                End If
            Else
                ' A new fee starts with the current time and parameters 101 and 100 of the
                ' service, plus the two types passed in the request.
                oFinFee.Obj_Fee.FeeMakingDate = Now()
                oFinFee.Obj_Fee.FeeMakingPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                oFinFee.Obj_Acc.AccountType = lAccountType

                ShowFrObj()
            End If
        End If
        ' Account type 3 locks the account type control; on a first request the value comes from
        ' the loaded record or the one passed in.
        If oFinFee.Obj_Acc.AccountType = 3 Then
            ctAccountType.Locked = True
        End If
        ' These attach the page's calculate() and GetExchRate() script handlers to the controls'
        ' client events.
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        nmTotalFeeAmount.AttEvents = "onchange|GetExchRate()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        ' Single quotes are doubled before joining the value into the SQL text, so a value a'b is
        ' sent as 'a''b'.
        Dim strSql As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "


        Dim rdData As ADODB.Recordset
        rdData = G_objService.DB_ExecSelectSQL(strSql, False)
        If Not rdData.EOF Then
            ' Only the first returned row is checked; user group 39 unlocks the department field.
            If G_objService.SB_MyVal(rdData.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If
        End If
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub


    Private Function DoSave() As Boolean
        Dim objHBill As New AWFMSMain.SvcHBill
        ' The parent bill ID comes from the request at save time and is reloaded to check its
        ' delete flag.
        lHBillID = G_objService.SB_MyVal(Request.Item("HBillID"))

        '检查是否已被人删除
        objHBill.SetService(G_objService)
        objHBill.LoadFromDB(lHBillID)
        If objHBill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Return False
        Else

            ' MainKey above zero means an edit of an existing fee; otherwise a new one is added.
            If lMainKey > 0 Then
                oFinFee.SetService(G_objService)
                ' The record is reloaded from the database so the checks below use stored state
                ' rather than posted values.
                If oFinFee.LoadFromDB(lMainKey) Then
                    ' Only the fee's maker, or one fixed employee number, may edit.
                    If G_objService.LG_GetParaStr(101) <> oFinFee.Obj_Fee.FeeMakingPersonNo And G_objService.LG_GetParaStr(101) <> "SJS001" Then
                        Response.Write("<script>alert('非制单人，无法修改！');</script>")
                        Return False
                    End If
                    ' Any set status flag (checked, paid, printed, closed, confirmed and the like)
                    ' blocks the edit.
                    If oFinFee.Obj_Acc.CheckFlag Or oFinFee.Obj_Acc.PayFlag Or oFinFee.Obj_Acc.PrintFlag Or oFinFee.Obj_Acc.OverFlag Or oFinFee.Obj_Acc.FinOverFlag Or oFinFee.Obj_Acc.FinCloseFlag Or oFinFee.Obj_Acc.ConfirmFlag Then
                        Response.Write("<script>alert('该费用已处理，无法修改！');</script>")
                        Return False
                    End If
                    ' A lock date other than 1900-01-01 counts as locked.
                    If oFinFee.Obj_Acc.LockFeeDate <> CDate("1900-01-01") Then
                        Response.Write("<script>alert('已锁费，无法修改！');</script>")
                        Return False
                    End If
                    ' Form values overwrite the reloaded record only after every check has passed.
                    SaveToObj()
                    oFinFee.Obj_Fee.LatestDate = Now()
                    oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                    oFinFee.Obj_Acc.LatestDate = Now()
                    oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                    If Not oFinFee.SaveToDB Then
                        m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                    Else
                        PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
                    End If

                End If
            Else
                oFinFee.SetService(G_objService)
                ' The object is cleared and marked as an addition before the form values are
                ' copied in.
                oFinFee.ClearData()
                oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.AWUS_ADD

                SaveToObj()
                ' The bill ID is set on both parts so the new fee is tied to its bill.
                oFinFee.Obj_Fee.HBillID = lHBillID
                oFinFee.Obj_Acc.HBillID = lHBillID
                If Not oFinFee.SaveToDB Then
                    m_strErrorMsg = "Save Data Error!" & oFinFee.ErrorMessage
                Else
                    PageAfterSaveInit(oFinFee.Obj_Fee.OrderFeeID, "", 0)
                End If
            End If

        End If
    End Function

    Private Sub ShowFrObj()
        mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        dtFeeMakingDate.Value = oFinFee.Obj_Fee.FeeMakingDate
        mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        ctAccountType.Value = oFinFee.Obj_Acc.AccountType
        mtFeeMakingPersonNo.Value = oFinFee.Obj_Fee.FeeMakingPersonNo
        ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType
        ctTaxRateType.Value = oFinFee.Obj_Acc.TaxRateType
        ' Unit price and total are negated for display: a stored -50 shows as 50.
        nmUnitPrice.Value = oFinFee.Obj_Acc.UnitPrice * -1
        nmUnit.Value = oFinFee.Obj_Acc.Unit
        nmTotalFeeAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount * -1
        ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        txtOrderFeeNote.Value = oFinFee.Obj_Fee.OrderFeeNote
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo


    End Sub
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Fee.FeeMakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = ctAccountType.Value
        oFinFee.Obj_Fee.FeeMakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = ctTaxRateType.Value
        ' This reverses the negation in ShowFrObj: entering 50 stores -50, so a load and save
        ' leave the amount unchanged.
        oFinFee.Obj_Acc.UnitPrice = nmUnitPrice.Value * (-1)
        oFinFee.Obj_Acc.Unit = nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = nmTotalFeeAmount.Value * (-1)

        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Fee.OrderFeeNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value

    End Sub
    Private Sub PrvCheck()

    End Sub
End Class
