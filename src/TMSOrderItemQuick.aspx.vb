' Shows an editable grid of fee rows for one order bill and saves each row as a FinFee record.
' Page_Load first resolves the order bill key, either from the request or through a car bill, and
' loads the order. It then fills the grid from a chosen fee group, or with ten blank rows on first
' load, attaches client scripts and narrows the fee group lookup to the order's agent, customer
' and route. A save click runs SaveFeeToDB, which loads or creates a FinFee per row, stamps new
' rows with request keys through SubSetAllID, copies the cells and saves. lOBL and
' lCreditDebitType are set in Page_Load and read by the save path.
Imports ADODB
Imports Fennoza.AWFinMain
Imports AWFMSMain
Imports AWSysBase.SysConst
Imports Tatium.AWSysPrevlige
Imports AWFMSMainBase

''' <summary>
''' Code-behind for the grid page; every handler relies on G_objService from the page base, which
''' must be set before Page_Load runs.
''' </summary>
Public Class TMSOrderItemQuick
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' lOK is set to 1 only by a save click and otherwise stays 0 for the request.
    ''' </summary>
    Public lOrderBillID As Integer
    Public strFeeGroupNo, strCustomerNo As String
    Public lOK As Integer = 0
    ''' <summary>
    ''' When 1, first-load blank rows get the order's customer number as the fee object.
    ''' </summary>
    Public Otype As Integer
    Dim oMakeFee As New Fennoza.AWFinMain.FunMakeFee
    Public omte As New MTEmployee
    Protected oOBL As New AWFMSMain.SvcCBWholeBill
    Public oFinFee As New Fennoza.AWFinMain.FinFee
    ''' <summary>
    ''' Order bill key shared by loading, the route query, the lookup filter and every saved row.
    ''' </summary>
    Dim lOBL As Integer
    ''' <summary>
    ''' Read from the request on each load and written into every saved row, whatever the grid cell
    ''' holds.
    ''' </summary>
    Dim lCreditDebitType As Integer

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The helpers need the service before any load or lookup below.
        oMakeFee.SetService(G_objService)
        oOBL.SetService(G_objService)
        omte.SetService(G_objService)
        lOBL = G_objService.SB_MyVal(Request("OrderBillID"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        Dim lCarBillID As Integer
        lCarBillID = G_objService.SB_MyVal(Request("CarBillID"))
        ' A positive car bill key replaces the request's order bill key with the car bill's
        ' OrderBillID; if no car bill row is found, the request value stands.
        If lCarBillID > 0 Then
            Dim strCarSql, StrReturn As String
            strCarSql = "Select OrderBillID From TrkCarBill Where TrkCarBillID=" & lCarBillID
            Dim dtTemp As DataTable = G_objService.DB_ExecSelectSQLTable(strCarSql, False)
            If dtTemp.Rows.Count > 0 Then
                lOBL = dtTemp.Rows(0)("OrderBillID")
            End If
        End If
        Otype = G_objService.SB_MyVal(Request("otype"))
        ' Must come after the car bill lookup so the order object matches the final lOBL.
        oOBL.LoadFromDB(lOBL)


        Dim i As Integer
        strFeeGroupNo = mtFeeGroupNo.Value
        ' The grid is rebuilt only when the picked fee group differs from the one remembered in
        ' ViewState, so ordinary postbacks keep the user's edits.
        If strFeeGroupNo.Length > 0 And ViewState("FeeGroupNo") <> strFeeGroupNo Then
            CtlGridEdit1.ClearGridCtl(0)
            ' Sets the default CreditDebitType for rows added to the cleared grid.
            CtlGridEdit1.ColDefault(CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = CStr(lCreditDebitType)
            oMakeFee.LoadFromFMSFeeGroup(strFeeGroupNo, SvcTabShareTypeConstants.Domestic, lOBL, 0)
            ' Row i of the grid mirrors price item i, since the grid was cleared just above.
            For i = 0 To oMakeFee.PriceFeeItems.Count - 1
                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oMakeFee.PriceFeeItems.Item(i).FeeObjectNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")) = oMakeFee.PriceFeeItems.Item(i).FeeTypeNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType")) = oMakeFee.PriceFeeItems.Item(i).AccountType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("DepartmentNo")) = oMakeFee.PriceFeeItems.Item(i).DepartmentNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = oMakeFee.PriceFeeItems.Item(i).CreditDebitType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = oMakeFee.PriceFeeItems.Item(i).CurrencyType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = oMakeFee.PriceFeeItems.Item(i).UnitPrice
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("Unit")) = oMakeFee.PriceFeeItems.Item(i).Unit
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")) = oMakeFee.PriceFeeItems.Item(i).FeeAmount
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = oMakeFee.PriceFeeItems.Item(i).TaxAmount
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ClassNo")) = oMakeFee.PriceFeeItems.Item(i).ClassNo
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeNote")) = oMakeFee.PriceFeeItems.Item(i).FeeNote
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeePayType")) = oMakeFee.PriceFeeItems.Item(i).FeePayType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitType")) = oMakeFee.PriceFeeItems.Item(i).UnitType
                ' The rate is looked up for the item's currency at the current time, using the
                ' login department.
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = FinFee.GetExchRate(G_objService, 0, oMakeFee.PriceFeeItems.Item(i).CurrencyType, Now, G_objService.LG_GetParaStr(MTEmployee.EnmPara.ptDepartmentNo))
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
            Next i
            ' Remembering the group stops the next postback from reloading and overwriting edits.
            ViewState("FeeGroupNo") = strFeeGroupNo
        End If


        ' First load gives ten empty rows with the login department, the request's debit/credit
        ' type and an exchange rate of 1.
        If IsPostBack = False Then

            For i = 0 To 9
                CtlGridEdit1.AddRow()
                If Otype = 1 Then
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oOBL.Obj_Customer.CustomerNo
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
                Else
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
                End If
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("DePartmentNo")) = G_objService.LG_GetParaStr(MTEmployee.EnmPara.ptDepartmentNo)
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = lCreditDebitType
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = 1
            Next i


        End If

        ' Passing column indexes lets the client function find the unit price, unit and total
        ' cells of the edited row.
        Dim strAttTemp = "onkeyup|OnGridTotalFee(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("Unit") & "," & CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = strAttTemp
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Unit")) = strAttTemp
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")) = strAttTemp

        ' The same scheme wires the tax rate type and tax amounts to the client calculate
        ' function.
        strAttTemp = "onchange|calculate(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TaxRateType") & "," & CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount") & "," & CtlGridEdit1.CvtColNameToIdx("TaxAmount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TaxRateType")) = strAttTemp
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount")) = strAttTemp
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = strAttTemp

        '行中下拉框
        Dim strSQl As Object = ""
        ' Fetches the load and destination city names of the order's port record.
        strSQl = strSQl & vbCrLf & "Select "
        strSQl = strSQl & vbCrLf & vbTab & "LoadCityNo.CityNameC  as 'begin', DestCityNo.CityNameC as 'end'  "
        strSQl = strSQl & vbCrLf & "From "
        strSQl = strSQl & vbCrLf & vbTab & "SvcOrderBill  inner join SvcOrderPort on SvcOrderBill.OrderPortID=SvcOrderPort.OrderPortID"
        strSQl = strSQl & vbCrLf & vbTab & "left join MTCity as LoadCityNo on SvcOrderPort.LoadCityNo =LoadCityNo .CityNo"
        strSQl = strSQl & vbCrLf & vbTab & "left join MTCity AS DestCityNo on SvcOrderPort.DestCityNo = DestCityNo.CityNo "
        strSQl = strSQl & vbCrLf & "where "
        strSQl = strSQl & vbCrLf & vbTab & "SvcOrderBill.OrderBillID= " & lOBL
        Dim stcun As String
        Dim orst As ADODB.Recordset
        orst = G_objService.DB_ExecSelectSQL(strSQl, False)


        If Not orst.EOF Then
            Do While Not orst.EOF

                ' Each row becomes a quoted 'begin-end' item with a trailing comma, apostrophes
                ' doubled; cities A and B give 'A-B',.
                stcun = stcun & "'" & Replace(orst.Fields("begin").Value & "", "'", "''") & "-" & Replace(orst.Fields("end").Value & "", "'", "''") & "',"
                orst.MoveNext()
            Loop
        Else
            ' With no row the list is '', so trimming the last comma still leaves a valid IN list
            ' that matches only an empty name.
            stcun = "'',"
        End If


        ' The lookup filter keeps fee groups of type 3 whose customer is the order's customer or
        ' blank and whose liner name is one of the route strings. When the order has an agent, the
        ' agent must match as well. Two routes 'A-B','C-D', are trimmed to 'A-B','C-D' before use
        ' in IN.
        If lCreditDebitType = 0 Then
            If oOBL.Obj_OrderBill.AgentNo.Length > 0 Then
                mtFeeGroupNo.AttSQL = " And AgentNo='" & Replace(oOBL.Obj_OrderBill.AgentNo, "'", "''") & "'  And FeeGroupType=3 And (CustomerNo ='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(stcun, stcun.Length - 1) & "))"
            Else
                mtFeeGroupNo.AttSQL = " And FeeGroupType=3 And (CustomerNo ='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(stcun, stcun.Length - 1) & "))"
            End If
        Else
            If oOBL.Obj_OrderBill.AgentNo.Length > 0 Then
                mtFeeGroupNo.AttSQL = " And AgentNo='" & Replace(oOBL.Obj_OrderBill.AgentNo, "'", "''") & "'  And FeeGroupType=3 And (CustomerNo ='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(stcun, stcun.Length - 1) & "))"
            Else
                mtFeeGroupNo.AttSQL = " And FeeGroupType=3 And (CustomerNo ='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(stcun, stcun.Length - 1) & "))"
            End If
        End If


        ' Changing a row's currency calls the client GetExchRate with the currency and rate column
        ' indexes.
        Dim stMoney As String = "onchange|GetExchRate(%ROW%," & CtlGridEdit1.CvtColNameToIdx("CurrencyType") & "," & CtlGridEdit1.CvtColNameToIdx("ExchangeRate") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = stMoney


        ' Button text and tooltip are read as captions from the database.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    ''' <summary>
    ''' ASP.NET runs Page_Load before this click handler, so lOBL and lCreditDebitType are already
    ''' resolved when saving.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()
        lOK = 1
    End Sub

    ''' <summary>
    ''' Saves every grid row with a key or with enough data. After the loop it reports success and
    ''' closes the dialog only if no row failed; failed rows are logged and reported.
    ''' </summary>
    Private Sub SaveFeeToDB()
        ' One FinFee object is reused for all rows; loading or ClearData resets it for each row.
        Dim i As Integer

        Dim oFin As New FinFee
        Dim bFailed As Boolean = False
        oFin.SetService(G_objService)
        For i = 0 To CtlGridEdit1.Rows - 1
            ' Column 0 holds the saved fee key; a positive value means the row was saved before
            ' and is reloaded.
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(i, 0)) > 0 Then
                oFin.LoadFromDB(CtlGridEdit1.CellData(i, 0))
                ' A key that belongs to another order bill is skipped, so no other order's fee is
                ' changed.
                If oFin.Obj_Fee.OrderBillID <> lOBL Then
                    Continue For
                End If
            Else
                ' Rows without a key start as new records tied to this order bill, with any other
                ' request keys added by SubSetAllID.
                oFin.ClearData()
                oFin.Obj_Acc.OrderBillID = lOBL
                oFin.Obj_Fee.OrderBillID = lOBL
                SubSetAllID(oFin)

            End If
            ' Each field is copied only when the grid defines that column (index 0 or more), and
            ' most go to both the account and fee objects.
            If CtlGridEdit1.CvtColNameToIdx("FeeObjectNo") >= 0 Then
                oFin.Obj_Acc.FeeObjectNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
                oFin.Obj_Fee.FeeObjectNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeObjectNo"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("FeeTypeNo") >= 0 Then
                oFin.Obj_Acc.FeeTypeNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
                oFin.Obj_Fee.FeeTypeNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeTypeNo"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("AccountType") >= 0 Then
                oFin.Obj_Acc.AccountType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType"))
                oFin.Obj_Fee.AccountType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountType"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("DepartmentNo") >= 0 Then
                oFin.Obj_Fee.DepartmentNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("DepartmentNo"))
                oFin.Obj_Acc.DepartmentNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("DepartmentNo"))
            End If
            ' The column only has to exist; the saved value is always the request's debit/credit
            ' type.
            If CtlGridEdit1.CvtColNameToIdx("CreditDebitType") >= 0 Then
                oFin.Obj_Acc.CreditDebitType = lCreditDebitType
                oFin.Obj_Fee.CreditDebitType = lCreditDebitType
            End If
            If CtlGridEdit1.CvtColNameToIdx("CurrencyType") >= 0 Then
                oFin.Obj_Acc.CurrencyType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
                oFin.Obj_Fee.CurrencyType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("UnitPrice") >= 0 Then
                oFin.Obj_Acc.UnitPrice = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
                oFin.Obj_Fee.UnitPrice = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("Unit") >= 0 Then
                oFin.Obj_Acc.Unit = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("Unit"))
                oFin.Obj_Fee.Unit = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("Unit"))
            End If
            ' The grid total maps to TotalFeeAmount on the account and FeeAmount on the fee.
            If CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount") >= 0 Then
                oFin.Obj_Acc.TotalFeeAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount"))
                oFin.Obj_Fee.FeeAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("TaxRateType") >= 0 Then
                oFin.Obj_Acc.TaxRateType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxRateType"))
                oFin.Obj_Fee.TaxRateType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxRateType"))
            End If
            ' The total tax is kept only on the account object.
            If CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount") >= 0 Then
                oFin.Obj_Acc.TotalTaxAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount"))
            End If
            If CtlGridEdit1.CvtColNameToIdx("TaxAmount") >= 0 Then
                oFin.Obj_Acc.TaxAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxAmount"))
                oFin.Obj_Fee.TaxAmount = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TaxAmount"))
            End If
            ' The grid's AccountPayType column feeds FeePayType on the fee object.
            If CtlGridEdit1.CvtColNameToIdx("AccountPayType") >= 0 Then
                oFin.Obj_Acc.AccountPayType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountPayType"))
                oFin.Obj_Fee.FeePayType = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("AccountPayType"))
            End If

            If CtlGridEdit1.CvtColNameToIdx("FeeNote") >= 0 Then
                oFin.Obj_Acc.AccountNote = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
                oFin.Obj_Fee.FeeNote = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
            End If
            ' A nonzero ObjStatus is saved as it stands, without the amount checks. A zero status
            ' gets making date, maker and login department, which overwrites the grid department.
            ' It is saved only with a nonzero total, a fee object and a fee type, so blank rows
            ' are skipped quietly.
            Select Case oFin.Obj_Acc.ObjStatus
                Case Is <> 0
                    If oFin.SaveToDBNew() Then
                    Else
                        G_objService.Sys_WriteDebug("", oFin.ErrorMessage)
                        bFailed = True
                    End If
                Case Else
                    oFin.Obj_Acc.MakingDate = Now
                    oFin.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(MTEmployee.EnmPara.ptUserID)
                    oFin.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(MTEmployee.EnmPara.ptDepartmentNo)
                    If oFin.Obj_Acc.TotalFeeAmount <> 0 And Len(oFin.Obj_Acc.FeeObjectNo) > 0 And Len(oFin.Obj_Acc.FeeTypeNo) > 0 Then

                        If oFin.SaveToDBNew() Then
                            ' Writing the new key back to column 0 makes a later save in the same
                            ' grid update this fee instead of adding it again.
                            CtlGridEdit1.CellData(i, 0) = oFin.Obj_Fee.OrderFeeID
                        Else
                            G_objService.Sys_WriteDebug("", oFin.ErrorMessage)
                            bFailed = True
                        End If
                    End If
            End Select


        Next
        ' The success message and the dialog close are written only when every save succeeded.
        If bFailed Then
            ' On any failure the grid keeps its rows, including keys written for rows that did
            ' save.
            Response.Write("<script>alert('" & "Save failed!" & "');</script>")
        Else
            Response.Write("<script>alert('" & "Save Successfully!" & "'); parent.G_DialogClose(" & 1 & ");</script>")
            ' The grid is emptied only after a fully successful save.
            CtlGridEdit1.ClearGridCtl(0)
        End If


    End Sub
    ''' <summary>
    ''' Copies each positive key from the request into the new fee so it is linked to the matching
    ''' documents; zero or missing keys leave the field as ClearData left it.
    ''' </summary>
    Private Sub SubSetAllID(ByRef oFin As FinFee)
        ' Reapplies lOBL only when the request carried an order bill key; the caller has already
        ' set both objects.
        If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then
            oFin.Obj_Acc.OrderBillID = lOBL
            oFin.Obj_Fee.OrderBillID = lOBL
        End If
        '配载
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
        ' The request's CarBillID is stored in the fee's TrkCarBillID.
        If G_objService.SB_MyVal(Request("CarBillID")) > 0 Then
            oFin.Obj_Fee.TrkCarBillID = G_objService.SB_MyVal(Request("CarBillID"))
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
        ' UnitType is taken from the request here, not from the grid.
        If G_objService.SB_MyVal(Request("UnitType")) > 0 Then
            oFin.Obj_Fee.UnitType = G_objService.SB_MyVal(Request("UnitType"))
        End If

    End Sub
End Class
