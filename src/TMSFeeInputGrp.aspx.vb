' Loads fee lines from a chosen fee group into an editable grid and saves the grid rows as order
' fee records. Page_Load reads FromType to tell a truck-carrier bill from an order bill. It then
' looks up the fee object number and the order bill ID, limits the fee-group picker to that
' object, and refills the grid only when the picked group differs from the one kept in ViewState.
' The save handler runs SaveFeeToDB, which updates existing fees tied to lOrderBillID and inserts
' new ones stamped with IDs copied from the query string by SubSetAllID. For an order bill it then
' calls MakingAccount.
Imports AWSysBase.SysConst
Imports Fennoza.AWFinMain.FunMakeFee
Imports ADODB.DataTypeEnum
Imports ADODB.ParameterDirectionEnum
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.ConnectModeEnum
Imports ADODB.ObjectStateEnum
Imports System.Web
Public Class TMSFeeInputGrp
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Filled by Page_Load from the looked-up record, and stays 0 when the lookup finds no row.
    ''' SaveFeeToDB stamps new fees with it and skips loaded fees whose bill differs, so it must be
    ''' set before the save handler runs, which Load does.
    ''' </summary>
    Public lOrderBillID As Integer
    Public strFeeGroupNo As String
    Public strCustomerNo As String
    ''' <summary>
    ''' Becomes 1 only after the save handler has run SaveFeeToDB.
    ''' </summary>
    Public lOK As Integer = 0
    Public lTrkCarBillID As Integer

    ''' <summary>
    ''' One fee builder per page request; SetService is called first thing in Page_Load, before
    ''' LoadFromFeeGroup uses it.
    ''' </summary>
    Dim oMakeFee As New Fennoza.AWFinMain.FunMakeFee

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMakeFee.SetService(G_objService)

        Dim lID As Integer = -1
        Dim objRs As ADODB.Recordset
        Dim strSQL As String = ""
        ' FromType picks the lookup query; any value other than the two handled cases leaves lID
        ' at -1 and strSQL empty, so the guard below locks the page.
        Dim lFromType As Integer = G_objService.SB_MyVal(Request("FromType"))
        Select Case lFromType
            Case SvcTabShareTypeConstants.TabShare_Truckcar_Bill
                lID = G_objService.SB_MyVal(Request("TrkCarBillID"))
                strSQL = "Select TrkCarBill.TruckCarrierNo,TrkCarBill.TrkCarBillID,TrkCarBill.OrderBillID from TrkCarBill where TrkCarBillID=" & lID
            Case SvcTabShareTypeConstants.TabShare_Order_Bill
                lID = G_objService.SB_MyVal(Request("OrderBillID"))
                strSQL = "Select CustomerNo AS FeeObjNo,SvcOrderBill.OrderBillID From SvcOrderBill,SvcOrderCustomer Where SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID And SvcOrderBill.OrderBillID=" & lID
        End Select

        ' Any ID that SB_MyVal turns into a value below 1 locks the group picker and the save
        ' button, sets the error text and stops before the grid is built.
        If lID < 1 Then
            mtFeeGroupNo.Locked = True
            btnSave.Disabled = True
            m_strErrorMsg = "参数ID不能为空!"
            Exit Sub
        End If


        If lID > 0 And strSQL.Length > 0 Then
            objRs = G_objService.DB_ExecSelectSQL(strSQL, False)
            If Not objRs.EOF Then
                ' Field 0 is the carrier number or the customer number, depending on which query
                ' ran. Single quotes are doubled so the value sits inside a SQL literal. The Or
                ' clause keeps groups with an empty CustomerNo selectable for every object. With
                ' no matching row, AttSQL is left as it was.
                mtFeeGroupNo.AttSQL = " And (CustomerNo='" & Replace(G_objService.SB_MyTrim(objRs.Fields(0).Value), "'", "''") & "' Or CustomerNo='')"
                lOrderBillID = G_objService.SB_MyVal(objRs.Fields("OrderBillID").Value)
            End If
        End If

        strFeeGroupNo = mtFeeGroupNo.Value

        Dim strDstScript As String
        Dim i As Integer

        ' Rebuilds the grid only when a group is chosen and differs from the last loaded one. For
        ' example, picking group A fills the grid and stores A; a later postback still on A leaves
        ' the user's edited rows alone.
        If strFeeGroupNo.Length > 0 And Me.ViewState("FeeGroupNo") <> strFeeGroupNo Then

            ' Clearing first stops rows from a previously loaded group from staying next to the
            ' new ones.
            CtlGridEdit1.ClearGridCtl(0)

            ' New blank rows start with CreditDebitType "1".
            CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = "1"

            oMakeFee.LoadFromFeeGroup(strFeeGroupNo, CType(lFromType, SvcTabShareTypeConstants), lID, 1)

            For i = 0 To oMakeFee.PriceFeeItems.Count - 1

                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = oMakeFee.PriceFeeItems(i).CreditDebitType
                ' Income and outcome items take their account type from the credit/debit
                ' direction: credit gives income and debit gives outcome. Any other direction
                ' leaves the AccountType cell unset. Other account types are copied unchanged.
                If oMakeFee.PriceFeeItems(i).AccountType = SvcAccountTypeConstants.Account_Income Or _
                    oMakeFee.PriceFeeItems(i).AccountType = SvcAccountTypeConstants.Account_Outcome Then
                    If oMakeFee.PriceFeeItems(i).CreditDebitType = SvcCreditDebitConstants.Credit_Balance Then
                        CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType")) = SvcAccountTypeConstants.Account_Income
                    ElseIf oMakeFee.PriceFeeItems(i).CreditDebitType = SvcCreditDebitConstants.Debit_Balance Then
                        CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType")) = SvcAccountTypeConstants.Account_Outcome
                    End If
                Else
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType")) = oMakeFee.PriceFeeItems(i).AccountType
                End If
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ClassNo")) = oMakeFee.PriceFeeItems(i).ClassNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = oMakeFee.PriceFeeItems(i).CurrencyType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeAmount")) = oMakeFee.PriceFeeItems(i).FeeAmount
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeNote")) = oMakeFee.PriceFeeItems(i).FeeNote
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oMakeFee.PriceFeeItems(i).FeeObjectNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeePayType")) = oMakeFee.PriceFeeItems(i).FeePayType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")) = oMakeFee.PriceFeeItems(i).FeeTypeNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("Unit")) = oMakeFee.PriceFeeItems(i).Unit
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = oMakeFee.PriceFeeItems(i).UnitPrice
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = oMakeFee.PriceFeeItems(i).TaxAmount
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitType")) = oMakeFee.PriceFeeItems(i).UnitType

            Next

            ' Adds five blank rows after the loaded items for manual entry.
            CtlGridEdit1.NewRowCount = 5
            Me.ViewState("FeeGroupNo") = strFeeGroupNo

        End If

        ' The same keyup handler goes on both the UnitPrice and Unit columns. It receives the row
        ' placeholder plus the column indexes of UnitPrice, Unit and FeeAmount, so it follows the
        ' grid layout rather than fixed positions.
        strDstScript = "onkeyup|OnGridTotalFee(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("Unit") & "," & CtlGridEdit1.CvtColNameToIdx("FeeAmount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = strDstScript

        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Unit")) = strDstScript
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Saving runs before lOK is set. MakingAccount depends only on the query-string
        ' OrderBillID, not on lOrderBillID.
        Call SaveFeeToDB()
        lOK = 1

        ' Runs only when the request carries an OrderBillID above 1; requests that come only with
        ' TrkCarBillID skip this step.
        If G_objService.SB_MyVal(Request("OrderBillID")) > 1 Then
            Dim objOrderBill As New AWSvcMain.SvcOrderBill
            objOrderBill.SetService(G_objService)
            objOrderBill.MakingAccount(G_objService.SB_MyVal(Request("OrderBillID")), "")
        End If
    End Sub

    ''' <summary>
    ''' Column 0 of each grid row holds an existing OrderFeeID. Rows with a positive ID are loaded
    ''' and updated, and the rest are built as new fees. One detFee object is reused across all
    ''' rows.
    ''' </summary>
    Private Sub SaveFeeToDB()
        Dim detFee As New AWFMSMainBase.SvcOrderFee
        detFee.SetService(G_objService)
        Dim i As Integer

        For i = 0 To CtlGridEdit1.Rows - 1
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(i, 0)) > 0 Then
                detFee.LoadFromDB(CtlGridEdit1.CellData(i, 0))
                ' Skips the row when the ID loads nothing (the object is still new) or when the
                ' fee belongs to another order bill, so the grid cannot change another bill's fee.
                If detFee.ObjStatus = EnumObjStatus.Obj_Is_New Or detFee.OrderBillID <> lOrderBillID Then Continue For
            Else
                ' Resets the reused object so values from the previous row do not carry into this
                ' new fee.
                detFee.ClearData(False)
                detFee.OrderBillID = lOrderBillID
                ' Runs before the grid columns are copied, so a UnitType column in the grid
                ' overrides the UnitType taken from the query string.
                Call SubSetAllID(detFee)
            End If
            ' Each field is set only when the grid defines that column, that is, when its index is
            ' 0 or more. Otherwise the loaded or cleared value stays.
            If CtlGridEdit1.CvtColNameToIdx("FeeObjectNo") >= 0 Then detFee.FeeObjectNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
            If CtlGridEdit1.CvtColNameToIdx("FeeTypeNo") >= 0 Then detFee.FeeTypeNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
            If CtlGridEdit1.CvtColNameToIdx("UnitPrice") >= 0 Then detFee.UnitPrice = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
            If CtlGridEdit1.CvtColNameToIdx("Unit") >= 0 Then detFee.Unit = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("Unit"))
            If CtlGridEdit1.CvtColNameToIdx("FeeAmount") >= 0 Then detFee.FeeAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeAmount"))
            If CtlGridEdit1.CvtColNameToIdx("CurrencyType") >= 0 Then detFee.CurrencyType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
            If CtlGridEdit1.CvtColNameToIdx("CreditDebitType") >= 0 Then detFee.CreditDebitType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CreditDebitType"))
            If CtlGridEdit1.CvtColNameToIdx("AccountType") >= 0 Then detFee.AccountType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType"))
            If CtlGridEdit1.CvtColNameToIdx("FeeNote") >= 0 Then detFee.FeeNote = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
            If CtlGridEdit1.CvtColNameToIdx("FeePayType") >= 0 Then detFee.FeePayType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeePayType"))
            If CtlGridEdit1.CvtColNameToIdx("ClassNo") >= 0 Then detFee.ClassNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ClassNo"))

            If CtlGridEdit1.CvtColNameToIdx("TaxAmount") >= 0 Then detFee.TaxAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxAmount"))
            If CtlGridEdit1.CvtColNameToIdx("UnitType") >= 0 Then detFee.UnitType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitType"))

            ' Existing fees are saved whatever their content. New ones are saved only with a
            ' nonzero amount and a fee object and fee type, so untouched blank rows are dropped.
            ' After an insert, the new OrderFeeID is written into column 0.
            If detFee.ObjStatus <> EnumObjStatus.Obj_Is_New Then
                If detFee.SaveToDB = True Then


                End If
            Else
                If detFee.FeeAmount <> 0 And Len(detFee.FeeObjectNo) > 0 And Len(detFee.FeeTypeNo) > 0 Then
                    If detFee.SaveToDB = True Then
                        CtlGridEdit1.CellData(i, 0) = detFee.OrderFeeID
                    End If
                End If
            End If
        Next

        ' The grid is cleared once every row has been handled.
        CtlGridEdit1.ClearGridCtl(0)

    End Sub
    ''' <summary>
    ''' Copies each query-string ID above 0 onto a new fee. A missing, zero or negative value leaves
    ''' that field as ClearData left it. FinInterfaceID is read twice with the same result.
    ''' </summary>
    Private Sub SubSetAllID(ByVal oFee As AWFMSMainBase.SvcOrderFee)

        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then oFee.HBillID = G_objService.SB_MyVal(Request("HBillID"))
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
        If G_objService.SB_MyVal(Request("UnitType")) > 0 Then oFee.UnitType = G_objService.SB_MyVal(Request("UnitType"))
    End Sub
End Class
