' Server-side code for a fee-entry page tied to one house bill. It fills an editable grid with fee
' rows and writes each row as a paired account and fee record. Page_Load loads the bill named by
' the HBillID query value. When a new fee group is picked, it replaces the grid with that group's
' items and keeps the group number in ViewState so later postbacks keep the user's edits. On the
' first request it also adds ten starter rows, and on every request it attaches the client scripts
' for amounts and exchange rates. The save button runs SaveFeeToDB, which maps each row onto a
' FinFee object, stamps request IDs onto new rows through SubSetAllID, and reports the outcome to
' the parent window by script.
Imports AWFMSMainBase
Imports Tatium.AWSysPrevlige
Imports AWFMSMain
Imports AWWebSvrCtl
Public Class FMSHBLFeeQuickGroup
    Inherits SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents mtFeeGroupNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents CtlGridEdit1 As Global.AWWebSvrCtl.CustomControls.CtlGridEdit
    Protected WithEvents nmIncomeRMB As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmCostRMB As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmRMBProfit As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmIncomeUSD As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmCostUSD As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmUSDProfit As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' Copied into OrderBillID on both records of each new fee in SaveFeeToDB; nothing in this
    ''' class assigns it, so unless it is set from outside it stays 0.
    ''' </summary>
    Public lOrderBillID As Integer
    Public strFeeGroupNo As String
    Public strCustomerNo As String
    ''' <summary>
    ''' Public flag set to 1 once a save click has run SaveFeeToDB; it starts at 0 on every request.
    ''' </summary>
    Public lOK As Integer = 0
    ''' <summary>
    ''' Value of the otype query parameter, read on every load. With 1, starter rows default to the
    ''' bill's customer as payee. In SaveFeeToDB, 0 saves every row with CreditDebitType 0, and any
    ''' other value saves 1.
    ''' </summary>
    Public Otype As Integer

    ''' <summary>
    ''' Supplies the items of a chosen fee group; only Page_Load uses it.
    ''' </summary>
    Dim oMakeFee As New Fennoza.AWFinMain.FunMakeFee
    Public omte As New MTEmployee

    ''' <summary>
    ''' The house bill loaded from HBillID. Its customer fills payee defaults and filters the
    ''' fee-group picker, and its ETA date picks exchange rates.
    ''' </summary>
    Protected oHBL As New SvcCBPartBill
    Public oFinFee As New Fennoza.AWFinMain.FinFee

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strScript As String
        Dim lHBillID As Integer
        ' Each helper gets the shared service before LoadFromDB or any lookup is called on it.
        oMakeFee.SetService(G_objService)
        oHBL.SetService(G_objService)
        omte.SetService(G_objService)
        ' Parsed with SB_MyVal, the same parsing that gates every ID in SubSetAllID.
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))
        Otype = G_objService.SB_MyVal(Request("otype"))
        oHBL.LoadFromDB(lHBillID)


        ' The group is reloaded only when the picker holds a value that differs from the one
        ' stored in ViewState by the last load. Picking group A loads its rows and stores A. A
        ' later postback still showing A skips this block, so edited cells survive, while
        ' switching to B clears and refills the grid.
        strFeeGroupNo = mtFeeGroupNo.Value
        If strFeeGroupNo.Length > 0 And Me.ViewState("FeeGroupNo") <> strFeeGroupNo Then
            ' Existing rows, including starter rows and any unsaved edits, are discarded before
            ' the group's items are added.
            CtlGridEdit1.ClearGridCtl(0)
            CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = "1"
            oMakeFee.LoadFromFMSFeeGroup(strFeeGroupNo, 1, lHBillID, 0)
            For I = 0 To oMakeFee.PriceFeeItems.Count - 1
                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = oMakeFee.PriceFeeItems(I).CreditDebitType
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("AccountType")) = oMakeFee.PriceFeeItems(I).AccountType
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ClassNo")) = oMakeFee.PriceFeeItems(I).ClassNo
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = oMakeFee.PriceFeeItems(I).CurrencyType
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeNote")) = oMakeFee.PriceFeeItems(I).FeeNote
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oMakeFee.PriceFeeItems(I).FeeObjectNo
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeePayType")) = oMakeFee.PriceFeeItems(I).FeePayType
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")) = oMakeFee.PriceFeeItems(I).FeeTypeNo
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("Unit")) = oMakeFee.PriceFeeItems(I).Unit
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = oMakeFee.PriceFeeItems(I).UnitPrice
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = oMakeFee.PriceFeeItems(I).TaxAmount
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("UnitType")) = oMakeFee.PriceFeeItems(I).UnitType

                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeAmount")) = oMakeFee.PriceFeeItems(I).FeeAmount
                ' The rate is looked up per row from the item's currency, the bill's ETA date and
                ' parameter 100, which SaveFeeToDB also stores as the department number.
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = Fennoza.AWFinMain.FinFee.GetExchRate(G_objService, 0, oMakeFee.PriceFeeItems(I).CurrencyType, oHBL.Obj_HBill.ETADate, G_objService.LG_GetParaStr(100))
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
            Next
            ViewState("FeeGroupNo") = strFeeGroupNo
        End If
        ' Starter rows are added only on the first request. Postbacks add none, so the count stays
        ' at ten unless a fee group replaces them.
        If Me.IsPostBack = False Then
            For I = 0 To 9
                CtlGridEdit1.AddRow()

                ' With otype 1 each starter row defaults its payee to the bill's customer. Both
                ' branches set ExternalAuthority to 1, and every starter row begins with exchange
                ' rate 1.
                If Otype = 1 Then
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oHBL.Obj_Customer.CustomerNo
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
                    ' Loads the employee for parameter 101, the same value later saved as
                    ' MakingPersonNo; it runs on each of the ten passes.
                    omte.LoadFromDB(G_objService.LG_GetParaStr(101))
                Else
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1

                End If
                CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = 1
            Next
        End If
        ' Built from live column indexes so the script follows the grid layout. With UnitPrice at
        ' 5, Unit at 4 and FeeAmount at 7, the text becomes onkeyup|OnGridTotalFee(%ROW%,5,4,7).
        ' It is attached to both the price and quantity columns, so typing in either calls the
        ' same function with the same indexes.
        strScript = "onkeyup|OnGridTotalFee(%ROW%," &
            CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," &
            CtlGridEdit1.CvtColNameToIdx("Unit") & "," &
            CtlGridEdit1.CvtColNameToIdx("FeeAmount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = strScript
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Unit")) = strScript
        ' Limits the picker to fee groups of type 0 that belong to this bill's customer or to no
        ' customer. Apostrophes are doubled, so a customer number like A'B is written as 'A''B'
        ' inside the SQL text.
        mtFeeGroupNo.AttSQL = " And FeeGroupType=0 And (CustomerNo ='" & Replace(Me.oHBL.Obj_Customer.CustomerNo, "'", "''") & "' " &
             "Or CustomerNo='')"

        ' Changing a row's currency calls GetExchRate in the browser with that row and the
        ' currency and rate column indexes.
        strScript = "onchange|GetExchRate(%ROW%," &
            CtlGridEdit1.CvtColNameToIdx("CurrencyType") & "," &
            CtlGridEdit1.CvtColNameToIdx("ExchangeRate") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = strScript

        ' The caption and tooltip come from field-caption entries and are set again on each
        ' request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()
        ' Set even when a row failed, so it marks that a save ran, not that it succeeded.
        lOK = 1

    End Sub
    ''' <summary>
    ''' Walks every grid row, blank starter rows included, and turns each into a FinFee object
    ''' holding an account record and a fee record. bSaveFailed collects any failed SaveToDB so the
    ''' outcome is reported once after the loop.
    ''' </summary>
    Private Sub SaveFeeToDB()

        Dim I As Integer
        Dim bSaveFailed As Boolean = False
        Dim oFin As New Fennoza.AWFinMain.FinFee
        oFin.SetService(G_objService)
        For I = 0 To CtlGridEdit1.Rows() - 1
            ' Column 0 holds the stored fee ID. A positive value reloads that fee so the row
            ' updates it; otherwise a cleared object gets the order and request IDs as a new fee.
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(I, 0)) > 0 Then
                oFin.LoadFromDB(CtlGridEdit1.CellData(I, 0))
            Else
                oFin.ClearData()
                oFin.Obj_Acc.OrderBillID = lOrderBillID
                oFin.Obj_Fee.OrderBillID = lOrderBillID
                SubSetAllID(oFin)
            End If

            ' Each column is copied only when CvtColNameToIdx finds it (index 0 or more), so a
            ' layout without that column leaves the loaded or cleared value unchanged. FeePayType
            ' and ClassNo reach only the fee record. TaxAmount, UnitType, ExchangeRate,
            ' InnerFeeType and Costcenter reach only the account record.
            If CtlGridEdit1.CvtColNameToIdx("FeeObjectNo") >= 0 Then
                oFin.Obj_Acc.FeeObjectNo = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
                oFin.Obj_Fee.FeeObjectNo = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("FeeTypeNo") >= 0 Then
                oFin.Obj_Acc.FeeTypeNo = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
                oFin.Obj_Fee.FeeTypeNo = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("UnitPrice") >= 0 Then
                oFin.Obj_Acc.UnitPrice = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
                oFin.Obj_Fee.UnitPrice = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("Unit") >= 0 Then
                oFin.Obj_Acc.Unit = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("Unit"))
                oFin.Obj_Fee.Unit = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("Unit"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("FeeAmount") >= 0 Then
                ' The grid's FeeAmount becomes the account's TotalFeeAmount, which the
                ' completeness check below tests for non-zero.
                oFin.Obj_Acc.TotalFeeAmount = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeAmount"))
                oFin.Obj_Fee.FeeAmount = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeAmount"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("CurrencyType") >= 0 Then
                oFin.Obj_Acc.CurrencyType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
                oFin.Obj_Fee.CurrencyType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("ExternalAuthority") >= 0 Then
                oFinFee.Obj_Acc.ExternalAuthority = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority"))
            End If
            ' The direction comes from otype, not from the grid's CreditDebitType column, so
            ' values a fee group loads into that column are never saved.
            If Otype = 0 Then
                oFin.Obj_Acc.CreditDebitType = 0
                oFin.Obj_Fee.CreditDebitType = 0
            Else
                oFin.Obj_Acc.CreditDebitType = 1
                oFin.Obj_Fee.CreditDebitType = 1
            End If

            If CtlGridEdit1.CvtColNameToIdx("AccountType") >= 0 Then
                oFin.Obj_Acc.AccountType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("AccountType"))
                oFin.Obj_Fee.AccountType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("AccountType"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("FeeNote") >= 0 Then
                oFin.Obj_Acc.AccountNote = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
                oFin.Obj_Fee.FeeNote = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("FeePayType") >= 0 Then
                oFin.Obj_Fee.FeePayType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("FeePayType"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("ClassNo") >= 0 Then
                oFin.Obj_Fee.ClassNo = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ClassNo"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("TaxAmount") >= 0 Then
                oFin.Obj_Acc.TaxAmount = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("TaxAmount"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("UnitType") >= 0 Then
                oFin.Obj_Acc.UnitType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("UnitType"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("ExchangeRate") >= 0 Then
                oFin.Obj_Acc.ExchangeRate = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExchangeRate"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("InnerFeeType") >= 0 Then
                oFin.Obj_Acc.InnerFeeType = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InnerFeeType"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("Costcenter") >= 0 Then
                oFin.Obj_Acc.Costcenter = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("Costcenter"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("ExternalAuthority") >= 0 Then
                oFin.Obj_Acc.ExternalAuthority = CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority"))
            End If


            ' Rows with a non-zero ObjStatus are saved without the completeness check below, and
            ' a failed SaveToDB is recorded. Rows with status zero get a maker, time and
            ' department, then are saved only if the amount is non-zero and payee, fee type and
            ' cost center are non-empty. This is what skips the ten unused blank rows.
            If oFin.Obj_Acc.ObjStatus <> 0 Then
                If oFin.SaveToDB Then
                Else
                    bSaveFailed = True
                End If
            Else
                ' Maker is parameter 101 and department is parameter 100, the same values
                ' Page_Load uses for the employee and the exchange-rate lookup.
                oFin.Obj_Acc.MakingDate = Now()
                oFin.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oFin.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)

                If oFin.Obj_Acc.TotalFeeAmount <> 0 And Len(oFin.Obj_Acc.FeeObjectNo) > 0 And Len(oFin.Obj_Acc.FeeTypeNo) > 0 And Len(oFin.Obj_Acc.Costcenter) > 0 Then
                    G_objService.Sys_WriteDebug("ggg", oFin.Obj_Acc.ExternalAuthority)
                    If oFin.SaveToDB Then
                        ' Writing the new OrderFeeID into column 0 sends the next save of this row
                        ' down the reload path instead of creating it again.
                        CtlGridEdit1.CellData(I, 0) = oFin.Obj_Fee.OrderFeeID
                    Else
                        bSaveFailed = True
                    End If
                End If
            End If

        Next
        ' The success alert and dialog close run only when every attempted row save succeeded.
        If bSaveFailed Then
            ' On failure the grid stays filled. Rows saved in this pass keep their IDs in column
            ' 0, so a retry updates them rather than adding them again.
            Response.Write("<script>alert('Save Failed!');</script>")
            Exit Sub
        End If
        ' On success the parent page's G_DialogClose is called with 1, and the grid is emptied.
        Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose(1);</script>")
        CtlGridEdit1.ClearGridCtl(0)
    End Sub
    ''' <summary>
    ''' Copies each context ID from the query string onto a new fee before the grid fields are
    ''' filled. A value is set only when SB_MyVal gives more than 0, so absent or zero parameters
    ''' leave the cleared default. HBillID goes to both records, and every other ID goes only to the
    ''' fee record.
    ''' </summary>
    Private Sub SubSetAllID(ByRef oFin As Fennoza.AWFinMain.FinFee)
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then
            oFin.Obj_Acc.HBillID = G_objService.SB_MyVal(Request("HBillID"))
            oFin.Obj_Fee.HBillID = G_objService.SB_MyVal(Request("HBillID"))
        End If

        If G_objService.SB_MyVal(Request("ConBillID")) > 0 Then
            oFin.Obj_Fee.ConBillID = G_objService.SB_MyVal(Request("ConBillID"))
        End If
        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then
            oFin.Obj_Fee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        End If
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then
            oFin.Obj_Fee.InMainID = G_objService.SB_MyVal(Request("InMainID"))
        End If
        If G_objService.SB_MyVal(Request("InvoiceID")) > 0 Then
            oFin.Obj_Fee.InvoiceID = G_objService.SB_MyVal(Request("InvoiceID"))
        End If
        If G_objService.SB_MyVal(Request("OrderProcessID")) > 0 Then
            oFin.Obj_Fee.OrderProcessID = G_objService.SB_MyVal(Request("OrderProcessID"))
        End If
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then
            oFin.Obj_Fee.OutPreMainID = G_objService.SB_MyVal(Request("OutPreMainID"))
        End If
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then
            oFin.Obj_Fee.OutMainID = G_objService.SB_MyVal(Request("OutMainID"))
        End If
        If G_objService.SB_MyVal(Request("TrkCarBillID")) > 0 Then
            oFin.Obj_Fee.TrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        End If
        If G_objService.SB_MyVal(Request("TrkCarDetailID")) > 0 Then
            oFin.Obj_Fee.TrkCarDetailID = G_objService.SB_MyVal(Request("TrkCarDetailID"))
        End If
        If G_objService.SB_MyVal(Request("TruckBillID")) > 0 Then
            oFin.Obj_Fee.TruckBillID = G_objService.SB_MyVal(Request("TruckBillID"))
        End If
        If G_objService.SB_MyVal(Request("VoucherID")) > 0 Then
            oFin.Obj_Fee.VoucherID = G_objService.SB_MyVal(Request("VoucherID"))
        End If
        If G_objService.SB_MyVal(Request("FinInterfaceID")) > 0 Then
            oFin.Obj_Fee.FinInterfaceID = G_objService.SB_MyVal(Request("FinInterfaceID"))
        End If
        If G_objService.SB_MyVal(Request("Out1ID")) > 0 Then
            oFin.Obj_Fee.Out1ID = G_objService.SB_MyVal(Request("Out1ID"))
        End If
        If G_objService.SB_MyVal(Request("Out2ID")) > 0 Then
            oFin.Obj_Fee.Out2ID = G_objService.SB_MyVal(Request("Out2ID"))
        End If
        If G_objService.SB_MyVal(Request("Out3ID")) > 0 Then
            oFin.Obj_Fee.Out3ID = G_objService.SB_MyVal(Request("Out3ID"))
        End If
        If G_objService.SB_MyVal(Request("Out4ID")) > 0 Then
            oFin.Obj_Fee.Out4ID = G_objService.SB_MyVal(Request("Out4ID"))
        End If
        If G_objService.SB_MyVal(Request("Out5ID")) > 0 Then
            oFin.Obj_Fee.Out5ID = G_objService.SB_MyVal(Request("Out5ID"))
        End If
        ' The query's UnitType goes to the fee record. The grid's UnitType column, when present,
        ' later sets the account record's UnitType in SaveFeeToDB.
        If G_objService.SB_MyVal(Request("UnitType")) > 0 Then
            oFin.Obj_Fee.UnitType = G_objService.SB_MyVal(Request("UnitType"))
        End If


    End Sub
End Class
