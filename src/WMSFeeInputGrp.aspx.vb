' Lets a user pick a fee group for a warehouse or order document, fills an editable grid with the
' priced fee items of that group, and saves the grid rows as order fee records before running
' accounting on the order bill. Page_Load turns FromType and the document's ID from the query
' string into the owning order bill ID and customer number, limits the fee group picker to that
' customer, and refills the grid only when the picked group differs from the one kept in
' ViewState. A save click runs after Page_Load has set lOrderBillID. It calls SaveFeeToDB, which
' uses SubSetAllID to link new fees to the request's IDs, and then calls MakingAccount.
Imports ADODB
Imports AWSysBase
Imports Fennoza.AWFinMain
Imports AWSvcMain
Imports System.Web.UI.HtmlControls

Public Class WMSFeeInputGrp
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Owning order bill ID, read from the database row in Page_Load. It stays 0 when no row is
    ''' found, which locks the page, and new fee rows are given this value.
    ''' </summary>
    Public lOrderBillID As Integer
    ''' <summary>
    ''' Fee group number picked in mtFeeGroupNo; it is compared with ViewState("FeeGroupNo") to tell
    ''' whether the pick has changed.
    ''' </summary>
    Public strFeeGroupNo As String
    Public strCustomerNo As String
    ''' <summary>
    ''' Set to 1 once a save click has run; it stays 0 on other requests.
    ''' </summary>
    Public lOK As Integer = 0
    ''' <summary>
    ''' Builds priced fee items from a fee group; it gets the service at the start of Page_Load,
    ''' before LoadFromFeeGroup is called.
    ''' </summary>
    Private oMakeFee As New FunMakeFee

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '费用录入方法类
        oMakeFee.SetService(G_objService)

        '取Request
        Dim iOrderBillID As Integer = -1
        Dim strSQL As String, rsTemp As Recordset
        ' FromType selects which source table is queried and which query string ID is read.
        Dim iFromType As Integer = G_objService.SB_MyVal(Request("FromType"))
        strSQL = ""
        ' Each case reads the source document's ID (InMainID, OutMainID, OutPreMainID or
        ' OrderBillID) and builds a query that returns that document's customer, aliased FeeObjNo,
        ' and its OrderBillID. The ID is an Integer, so only a number is joined into the SQL text.
        Select Case iFromType
            Case SysConst.SvcTabShareTypeConstants.Svc_ShareIn
                If G_objService.SB_MyVal(Request("InMainID")) > 0 Then iOrderBillID = G_objService.SB_MyVal(Request("InMainID"))
                strSQL = "Select InCustomerNo AS FeeObjNo,WMSInMain.OrderBillID From WMSInMain Where WMSInMain.InMainID=" & iOrderBillID
            Case SysConst.SvcTabShareTypeConstants.Svc_ShareOut
                If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then iOrderBillID = G_objService.SB_MyVal(Request("OutMainID"))
                strSQL = "Select OutCustomerNo AS FeeObjNo,WMSOutMain.OrderBillID From WMSOutMain Where WMSOutMain.OutMainID=" & iOrderBillID
            ' This case sets nothing, so iOrderBillID stays -1 and strSQL stays empty, and the
            ' request ends in the error branch.
            Case SysConst.SvcTabShareTypeConstants.Svc_ShareOutReview
            Case SysConst.SvcTabShareTypeConstants.Svc_ShareOutPre
                If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then iOrderBillID = G_objService.SB_MyVal(Request("OutPreMainID"))
                strSQL = "Select PreOutCustomerNo AS FeeObjNo,WMSOutPreMain.OrderBillID From WMSOutPreMain Where WMSOutPreMain.OutPreMainID=" & iOrderBillID
            Case SysConst.SvcTabShareTypeConstants.Svc_OrderBill
                ' Unlike the other cases, the value is taken without a > 0 check, so 0 or a
                ' negative value reaches the < 1 guard directly.
                iOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
                strSQL = "Select CustomerNo AS FeeObjNo,SvcOrderBill.OrderBillID From SvcOrderBill,SvcOrderCustomer Where SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcOrderBill.OrderBillID=" & iOrderBillID
        End Select
        ' With no usable source ID, the group picker is locked and saving is disabled, so no fee
        ' can be written without an owner.
        If iOrderBillID < 1 Then
            mtFeeGroupNo.Locked = True
            BtnSave.Disabled = True
            m_strErrorMsg = "参数MainID不能为空!"
        Else
            If iOrderBillID > 0 And strSQL.Length > 0 Then
                rsTemp = G_objService.DB_ExecSelectSQL(strSQL, False)
                If Not rsTemp.EOF Then
                    ' Restricts the picker to groups of this customer or groups with a blank
                    ' CustomerNo, and doubles apostrophes, so a customer O'Neil becomes 'O''Neil'.
                    mtFeeGroupNo.AttSQL = " And (CustomerNo='" & Replace(G_objService.SB_MyTrim(rsTemp.Fields(0).Value), "'", "''") & "' Or CustomerNo='')"
                    lOrderBillID = G_objService.SB_MyVal(rsTemp.Fields("OrderBillID").Value)
                End If
            End If
            ' Second guard: the source row exists but gave no order bill, or no row was found.
            If lOrderBillID < 1 Then
                mtFeeGroupNo.Locked = True
                BtnSave.Disabled = True
                m_strErrorMsg = "费用对应托单ID不能为空!"
            Else
                strFeeGroupNo = mtFeeGroupNo.Value
                ' Refills only when a group is picked and it differs from the stored one. On the
                ' first pick nothing is stored yet, so the grid loads, and later postbacks with
                ' the same group keep the user's grid edits.
                If strFeeGroupNo.Length > 0 And Me.ViewState("FeeGroupNo") <> strFeeGroupNo Then
                    ' Empties the grid first so rows from a previously picked group do not remain.
                    CtlGridEdit1.ClearGridCtl(0)

                    ' New rows default to CreditDebitType "1".
                    CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = "1"
                    '将fin计费服务组载入oMakeFee
                    Dim xi As Integer
                    ' This passes the source document's ID, not lOrderBillID.
                    oMakeFee.LoadFromFeeGroup(strFeeGroupNo, iFromType, iOrderBillID, 1)

                    ' Adds one grid row per priced item and fills row xi from item xi. The grid
                    ' was just cleared, so the indexes line up.
                    For xi = 0 To oMakeFee.PriceFeeItems.Count - 1
                        CtlGridEdit1.AddRow()

                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = oMakeFee.PriceFeeItems(xi).CreditDebitType
                        ' For Receipt or Payment items, the account type follows the credit/debit
                        ' side: debit becomes Receipt and credit becomes Payment. If the side is
                        ' neither, the cell is left unset. Other account types are copied
                        ' unchanged.
                        If oMakeFee.PriceFeeItems(xi).AccountType = SysConst.SvcAccountTypeConstants.Svc_Receipt Or oMakeFee.PriceFeeItems(xi).AccountType = SysConst.SvcAccountTypeConstants.Svc_Payment Then
                            If oMakeFee.PriceFeeItems(xi).CreditDebitType = SysConst.SvcCreditDebitConstants.Svc_CDDebit Then
                                CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("AccountType")) = SysConst.SvcAccountTypeConstants.Svc_Receipt
                            ElseIf oMakeFee.PriceFeeItems(xi).CreditDebitType = SysConst.SvcCreditDebitConstants.Svc_CDCredit Then
                                CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("AccountType")) = SysConst.SvcAccountTypeConstants.Svc_Payment
                            End If
                        Else
                            CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("AccountType")) = oMakeFee.PriceFeeItems(xi).AccountType
                        End If
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("ClassNo")) = oMakeFee.PriceFeeItems(xi).ClassNo
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = oMakeFee.PriceFeeItems(xi).CurrencyType
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeAmount")) = oMakeFee.PriceFeeItems(xi).FeeAmount
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeNote")) = oMakeFee.PriceFeeItems(xi).FeeNote
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oMakeFee.PriceFeeItems(xi).FeeObjectNo
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeePayType")) = oMakeFee.PriceFeeItems(xi).FeePayType
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")) = oMakeFee.PriceFeeItems(xi).FeeTypeNo
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("Unit")) = oMakeFee.PriceFeeItems(xi).Unit
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = oMakeFee.PriceFeeItems(xi).UnitPrice
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = oMakeFee.PriceFeeItems(xi).TaxAmount
                        CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("UnitType")) = oMakeFee.PriceFeeItems(xi).UnitType
                    Next
                    CtlGridEdit1.NewRowCount = 5
                    ' Stores the group so the next postback does not reload it over the user's
                    ' edits.
                    Me.ViewState("FeeGroupNo") = strFeeGroupNo
                End If

                '添加计算公式
                Dim sScript As String
                ' Runs on every valid load, not only on reload. The script has the form
                ' "event|call", and %ROW% stands for the row. If UnitPrice, Unit and FeeAmount sit
                ' at columns 5, 6 and 7, typing in either price or unit calls
                ' OnGridTotalFee(%ROW%,5,6,7).
                sScript = "onkeyup|OnGridTotalFee(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("Unit") & "," & CtlGridEdit1.CvtColNameToIdx("FeeAmount") & ")"
                CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = sScript
                CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Unit")) = sScript

                ' Button caption and tooltip come from DB_GetFieldCaption by caption ID.
                BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
                BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

            End If
        End If

    End Sub


    ''' <summary>
    ''' Page_Load has already run on this postback, so lOrderBillID and the grid contents are in
    ''' place when this runs. Accounting is started after the save, using the query string's
    ''' OrderBillID and an empty string.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()
        lOK = 1

        '计费
        Dim oSvcSheet As New AWSvcMain.SvcOrderBill
        oSvcSheet.SetService(G_objService)
        oSvcSheet.MakingAccount(G_objService.SB_MyVal(Request("OrderBillID")), "")

    End Sub

    ''' <summary>
    ''' Column 0 of each row holds the OrderFeeID. A positive value reloads that fee record, while a
    ''' new row starts from a cleared record linked to lOrderBillID and to the IDs in the request.
    ''' </summary>
    Private Sub SaveFeeToDB()
        '将 CTlGridEdit 的数据保存到DB
        Dim xi As Integer, oFee As New AWFMSMainBase.SvcOrderFee
        oFee.SetService(G_objService)

        For xi = 0 To CtlGridEdit1.Rows - 1
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(xi, 0)) > 0 Then
                oFee.LoadFromDB(CtlGridEdit1.CellData(xi, 0))
            Else
                oFee.ClearData(False)
                oFee.OrderBillID = lOrderBillID
                SubSetAllID(oFee)
            End If

            ' Each field is copied only if the grid has that column, so a column left out of the
            ' grid layout keeps the record's loaded or cleared value.
            If CtlGridEdit1.CvtColNameToIdx("FeeObjectNo") >= 0 Then oFee.FeeObjectNo = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
            If CtlGridEdit1.CvtColNameToIdx("FeeTypeNo") >= 0 Then oFee.FeeTypeNo = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
            If CtlGridEdit1.CvtColNameToIdx("UnitPrice") >= 0 Then oFee.UnitPrice = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
            If CtlGridEdit1.CvtColNameToIdx("Unit") >= 0 Then oFee.Unit = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("Unit"))
            ' CDec needs a numeric cell. Text that is not a number raises an exception and stops
            ' the loop.
            If CtlGridEdit1.CvtColNameToIdx("FeeAmount") >= 0 Then oFee.FeeAmount = CDec(CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeAmount")))
            If CtlGridEdit1.CvtColNameToIdx("CurrencyType") >= 0 Then oFee.CurrencyType = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
            If CtlGridEdit1.CvtColNameToIdx("CreditDebitType") >= 0 Then oFee.CreditDebitType = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("CreditDebitType"))
            If CtlGridEdit1.CvtColNameToIdx("AccountType") >= 0 Then oFee.AccountType = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("AccountType"))
            If CtlGridEdit1.CvtColNameToIdx("FeeNote") >= 0 Then oFee.FeeNote = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
            If CtlGridEdit1.CvtColNameToIdx("FeePayType") >= 0 Then oFee.FeePayType = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("FeePayType"))
            If CtlGridEdit1.CvtColNameToIdx("ClassNo") >= 0 Then oFee.ClassNo = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("ClassNo"))
            If CtlGridEdit1.CvtColNameToIdx("TaxAmount") >= 0 Then oFee.TaxAmount = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("TaxAmount"))
            If CtlGridEdit1.CvtColNameToIdx("UnitType") >= 0 Then oFee.UnitType = CtlGridEdit1.CellData(xi, CtlGridEdit1.CvtColNameToIdx("UnitType"))

            ' A record with a nonzero status is saved whatever its contents. A status-0 record is
            ' saved only with a nonzero amount plus a fee object and a fee type, so blank grid
            ' rows are skipped.
            If oFee.ObjStatus <> 0 Then
                If oFee.SaveToDB() Then

                End If
            ElseIf oFee.FeeAmount <> 0 And Len(oFee.FeeObjectNo) > 0 And Len(oFee.FeeTypeNo) > 0 Then
                If oFee.SaveToDB() Then
                    ' Writes the new OrderFeeID back into column 0 of the row.
                    CtlGridEdit1.CellData(xi, 0) = oFee.OrderFeeID
                End If
            End If
        Next
        ' Empties the grid after saving. The stored group still matches, so this request's
        ' response shows an empty grid rather than a refill.
        CtlGridEdit1.ClearGridCtl(0)
    End Sub
    ''' <summary>
    ''' Copies every positive ID in the query string onto a new fee. Absent or zero values leave the
    ''' field as it was, so ?InMainID=42&amp;OutMainID=0 sets only InMainID to 42.
    ''' </summary>
    Private Sub SubSetAllID(oFee As AWFMSMainBase.SvcOrderFee)
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then oFee.HBillID = G_objService.SB_MyVal(Request("HBillID"))                                '大账关联到计费对象的ID
        If G_objService.SB_MyVal(Request("ConBillID")) > 0 Then oFee.ConBillID = G_objService.SB_MyVal(Request("ConBillID"))
        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then oFee.InMainID = G_objService.SB_MyVal(Request("InMainID"))
        If G_objService.SB_MyVal(Request("InvoiceID")) > 0 Then oFee.InvoiceID = G_objService.SB_MyVal(Request("InvoiceID"))
        If G_objService.SB_MyVal(Request("OrderProcessID")) > 0 Then oFee.OrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then oFee.OutPreMainID = G_objService.SB_MyVal(Request("OutPreMainID"))
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then oFee.OutMainID = G_objService.SB_MyVal(Request("OutMainID"))
        If G_objService.SB_MyVal(Request("TrkCarBillID")) > 0 Then oFee.TrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        If G_objService.SB_MyVal(Request("TrkCarDetailID")) > 0 Then oFee.TrkCarDetailID = G_objService.SB_MyVal(Request("TrkCarDetailID"))
        If G_objService.SB_MyVal(Request("TruckBillID")) > 0 Then oFee.TruckBillID = G_objService.SB_MyVal(Request("TruckBillID"))
        If G_objService.SB_MyVal(Request("VoucherID")) > 0 Then oFee.VoucherID = G_objService.SB_MyVal(Request("VoucherID"))

        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then oFee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        If G_objService.SB_MyVal(Request("Out1ID")) > 0 Then oFee.Out1ID = G_objService.SB_MyVal(Request("Out1ID"))
        If G_objService.SB_MyVal(Request("Out2ID")) > 0 Then oFee.Out2ID = G_objService.SB_MyVal(Request("Out2ID"))
        If G_objService.SB_MyVal(Request("Out3ID")) > 0 Then oFee.Out3ID = G_objService.SB_MyVal(Request("Out3ID"))
        If G_objService.SB_MyVal(Request("Out4ID")) > 0 Then oFee.Out4ID = G_objService.SB_MyVal(Request("Out4ID"))
        If G_objService.SB_MyVal(Request("Out5ID")) > 0 Then oFee.Out5ID = G_objService.SB_MyVal(Request("Out5ID"))
        ' Runs before the grid columns are copied, so a UnitType column in the grid overrides this
        ' query string value.
        If G_objService.SB_MyVal(Request("UnitType")) > 0 Then oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))
    End Sub
End Class
