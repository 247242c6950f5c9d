' Shows an editable grid of fee rows for one order bill, which the user can prefill from a chosen
' fee group, and saves each row as a paired fee record and account record. Page_Load resolves the
' order bill ID from the query string, or from a truck car bill when CarBillID is given. It fills
' the grid from the selected fee group only when that group changes, and seeds ten blank rows on
' the first request. It then wires the client-side calculation scripts and builds the SQL filter
' for the fee group picker from the bill's agent, customer and route cities. On save, SaveFeeToDB
' walks every grid row, updates existing fees or creates new ones with SubSetAllID stamping the
' query-string link IDs, and reports success or failure to the parent dialog.
Imports System.Runtime.InteropServices.Marshal
Imports System.Web.UI

Imports AWFMSMain
Imports AWFMSMainBase
Imports AWSvcMain
Imports Fennoza.AWFinMain
Imports Fennoza.AWFinMain.FinFee
Imports AWSysBase.SysConst


Public Class TMSHBLFeeQuickGroup
    Inherits AWWebSvrCtl.SysPageBase
    Public lOrderBillID As Integer
    Public strFeeGroupNo As String
    Public strCustomerNo As String
    ''' <summary>
    ''' Starts at 0 and is set to 1 after the save handler has run, whether or not every row saved.
    ''' </summary>
    Public lOK As Integer = 0
    ''' <summary>
    ''' Only the value 1 is tested in this page; any other value leaves FeeObjectNo blank in the
    ''' seeded rows.
    ''' </summary>
    Public Otype As Integer   '1-sub ,2-company
    Dim oMakeFee As New FunMakeFee
    Public omte As New Tatium.AWSysPrevlige.MTEmployee
    Protected oOBL As New SvcCBWholeBill
    ''' <summary>
    ''' Order bill every fee row belongs to. It comes from the query string, or from TrkCarBill when
    ''' a car bill ID is passed, and is the ID SaveFeeToDB uses to reject rows that belong
    ''' elsewhere.
    ''' </summary>
    Dim lOBL As Integer
    ''' <summary>
    ''' Taken from the query string and written onto every saved row, overriding whatever the grid's
    ''' CreditDebitType cell holds.
    ''' </summary>
    Dim lCreditDebitType As Integer
    Public oFinFee As New Fennoza.AWFinMain.FinFee
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim SQL As String, SQL1 As Object
        oMakeFee.SetService(G_objService)
        oOBL.SetService(G_objService)
        omte.SetService(G_objService)
        ' SB_MyVal turns the raw query value into a number, so an absent parameter is tested below
        ' as a value that is not greater than zero.
        lOBL = G_objService.SB_MyVal(Request.Item("OrderBillID"))
        lCreditDebitType = G_objService.SB_MyVal(Request.Item("CreditDebitType"))
        Dim lCarBillID As Integer = G_objService.SB_MyVal(Request.Item("CarBillID"))
        ' A positive CarBillID replaces the OrderBillID from the query string with the car bill's
        ' own order bill, if that car bill row exists.
        If lCarBillID > 0 Then
            SQL = "Select OrderBillID From TrkCarBill Where TrkCarBillID=" & lCarBillID
            Dim t As DataTable = G_objService.DB_ExecSelectSQLTable(SQL, False)
            If t.Rows.Count > 0 Then
                lOBL = t.Rows(0).Item("OrderBillID")
            End If
        End If
        Otype = G_objService.SB_MyVal(Request.Item("otype"))
        Dim i As Integer
        Dim rorder As ADODB.Recordset
        Dim feeorder As String
        oOBL.LoadFromDB(lOBL)
        ''''''''''''''''''''''''''''''''
        ''''''''' Load Fee  '''''''''''
        ''''''''''''''''''''''''''''''''
        strFeeGroupNo = mtFeeGroupNo.Value

        ' ViewState keeps the last loaded group number across postbacks, so the grid is rebuilt
        ' only when the user picks a different group. Re-posting the same group keeps the user's
        ' edits.
        If strFeeGroupNo.Length > 0 And Me.ViewState("FeeGroupNo") <> strFeeGroupNo Then
            Me.CtlGridEdit1.ClearGridCtl(0)
            ' Rows added later in the grid default to the page's credit/debit type.
            Me.CtlGridEdit1.ColDefault(Me.CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = CStr(lCreditDebitType)
            ' Expands the fee group into priced items for this order bill; each item becomes one
            ' grid row at the same index.
            oMakeFee.LoadFromFMSFeeGroup(strFeeGroupNo, AWSysBase.SysConst.SvcTabShareTypeConstants.ShareType_None, lOBL, 0) ''20070408

            For i = 0 To oMakeFee.PriceFeeItems.Count - 1
                Me.CtlGridEdit1.AddRow()
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = oMakeFee.PriceFeeItems.Item(i).FeeObjectNo
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")) = oMakeFee.PriceFeeItems.Item(i).FeeTypeNo
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("AccountType")) = oMakeFee.PriceFeeItems.Item(i).AccountType
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("DepartmentNo")) = oMakeFee.PriceFeeItems.Item(i).DepartmentNo
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = oMakeFee.PriceFeeItems.Item(i).CreditDebitType

                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = oMakeFee.PriceFeeItems.Item(i).CurrencyType
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = oMakeFee.PriceFeeItems.Item(i).UnitPrice
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("Unit")) = oMakeFee.PriceFeeItems.Item(i).Unit
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")) = oMakeFee.PriceFeeItems.Item(i).FeeAmount
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = oMakeFee.PriceFeeItems.Item(i).TaxAmount
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ClassNo")) = oMakeFee.PriceFeeItems.Item(i).ClassNo
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeNote")) = oMakeFee.PriceFeeItems.Item(i).FeeNote
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeePayType")) = oMakeFee.PriceFeeItems.Item(i).FeePayType
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("UnitType")) = oMakeFee.PriceFeeItems.Item(i).UnitType
                ' The rate is looked up for the item's currency at the current time, using the
                ' department from login parameter 100.
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = FinFee.GetExchRate(G_objService, 0, oMakeFee.PriceFeeItems.Item(i).CurrencyType, Now, G_objService.LG_GetParaStr(100))
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
            Next

            Me.ViewState("FeeGroupNo") = strFeeGroupNo
        End If  ''''''20070910
        ' On the first request ten rows are seeded with the department, credit/debit type and an
        ' exchange rate of 1. When Otype is 1, the fee object is also set to the order's
        ' sub-customer.
        If Not Page.IsPostBack Then
            For i = 0 To 9
                Me.CtlGridEdit1.AddRow()

                If Otype = 1 Then
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")) = CType(Me.oOBL.Obj_Customer, SvcOrderCustomer).SubCustomerNo
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
                Else
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ExternalAuthority")) = 1
                End If
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("DePartmentNo")) = G_objService.LG_GetParaStr(100)
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CreditDebitType")) = lCreditDebitType
                Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("ExchangeRate")) = 1
            Next
        End If

        Dim sAttScript As String
        ' %ROW% stands for the row number, and the column indexes let the client script read unit
        ' price and unit and write the total. For example, a price of 12.5 and 4 units give a
        ' total of 50 when OnGridTotalFee multiplies them.
        sAttScript = "onkeyup|OnGridTotalFee(%ROW%," & Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & Me.CtlGridEdit1.CvtColNameToIdx("Unit") & "," & Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount") & ")"


        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = sAttScript
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("Unit")) = sAttScript
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")) = sAttScript
        Dim sAttScript0 As String

        'call down function  2007.9.22
        sAttScript0 = "onchange|calculate(%ROW%," & Me.CtlGridEdit1.CvtColNameToIdx("TaxRateType") & "," & Me.CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount") & "," & Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount") & ")"

        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("TaxRateType")) = sAttScript0
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount")) = sAttScript0
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount")) = sAttScript0

        '******* 20100712 load cityno


        SQL1 = ""
        ' Joins the order bill to its port record and looks up the load and destination city
        ' names. The left joins return a row even when a city number has no match, which gives
        ' empty names.
        SQL1 = SQL1 & vbCrLf & "Select "
        SQL1 = SQL1 & vbCrLf & vbTab & "LoadCityNo.CityNameC  as 'begin', DestCityNo.CityNameC as 'end'  "
        SQL1 = SQL1 & vbCrLf & "From "
        SQL1 = SQL1 & vbCrLf & vbTab & "SvcOrderBill  inner join SvcOrderPort on SvcOrderBill.OrderPortID=SvcOrderPort.OrderPortID"
        SQL1 = SQL1 & vbCrLf & vbTab & "left join MTCity as LoadCityNo on SvcOrderPort.LoadCityNo =LoadCityNo .CityNo"
        SQL1 = SQL1 & vbCrLf & vbTab & "left join MTCity AS DestCityNo on SvcOrderPort.DestCityNo = DestCityNo.CityNo "
        SQL1 = SQL1 & vbCrLf & "where "
        SQL1 = SQL1 & vbCrLf & vbTab & "SvcOrderBill.OrderBillID= " & lOBL


        rorder = G_objService.DB_ExecSelectSQL(SQL1, False)
        If rorder.EOF <> True Then
            ' Builds a quoted, comma-terminated list for a SQL IN clause, doubling single quotes
            ' in the names. Load city A and destination B give 'A-B', and the trailing comma is
            ' trimmed where the list is used.
            For i = 0 To rorder.RecordCount - 1
                feeorder = feeorder & "'" & Replace(rorder.Fields.Item("begin").Value & "", "'", "''") & "-" & Replace(rorder.Fields.Item("end").Value & "", "'", "''") & "',"
            Next
        Else
            ' With no order row, the list is a single empty string literal, so trimming the last
            ' comma still leaves a valid IN list of ''.
            feeorder = "'',"
        End If
        '*****end

        If lCreditDebitType = 0 Then '0 customer
            ' Both credit/debit branches build the same filter. With an agent on the bill, the
            ' picker shows only type-3 groups for that agent, for this customer or with a blank
            ' customer. It also keeps only groups whose liner number matches a liner whose
            ' linernamec equals one of the route strings.
            If CType(Me.oOBL.Obj_OrderBill, SvcOrderBill).AgentNo.Length > 0 Then
                Me.mtFeeGroupNo.AttSQL = " And AgentNo='" & Replace(CType(Me.oOBL.Obj_OrderBill, SvcOrderBill).AgentNo, "'", "''") & "'  And FeeGroupType=3 And (CustomerNo ='" & Replace(CType(Me.oOBL.Obj_Customer, SvcOrderCustomer).CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(feeorder, feeorder.Length - 1) & "))"
            Else
                ' Without an agent, only the group type and the customer (or a blank customer)
                ' restrict the picker.
                Me.mtFeeGroupNo.AttSQL = " And FeeGroupType=3 And (CustomerNo ='" & Replace(CType(Me.oOBL.Obj_Customer, SvcOrderCustomer).CustomerNo, "'", "''") & "' Or CustomerNo='') "
            End If
        Else '1 agent
            If CType(Me.oOBL.Obj_OrderBill, SvcOrderBill).AgentNo.Length > 0 Then
                Me.mtFeeGroupNo.AttSQL = " And AgentNo='" & Replace(CType(Me.oOBL.Obj_OrderBill, SvcOrderBill).AgentNo, "'", "''") & "'  And FeeGroupType=3 And (CustomerNo ='" & Replace(CType(Me.oOBL.Obj_Customer, SvcOrderCustomer).CustomerNo, "'", "''") & "' Or CustomerNo='') and linerno in( select linerno from mtliner where mtliner.linernamec in(" & Left(feeorder, feeorder.Length - 1) & "))"
            Else
                Me.mtFeeGroupNo.AttSQL = " And FeeGroupType=3 And (CustomerNo ='" & Replace(CType(Me.oOBL.Obj_Customer, SvcOrderCustomer).CustomerNo, "'", "''") & "' Or CustomerNo='') "
            End If
        End If
        ' Changing the currency calls the client GetExchRate with the row and the currency and
        ' exchange rate column indexes, so the rate cell follows the chosen currency.
        sAttScript = "onchange|GetExchRate(%ROW%," & Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType") & "," & Me.CtlGridEdit1.CvtColNameToIdx("ExchangeRate") & ")"
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = sAttScript

        ' The save button's text and tooltip come from caption IDs in the database.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()
        lOK = 1
    End Sub
    ''' <summary>
    ''' Collects all rows before reporting, so one bad row does not stop the others. Column 0
    ''' carries the saved OrderFeeID of a row, and is empty or zero for unsaved rows.
    ''' </summary>
    Private Sub SaveFeeToDB()
        Dim i As Integer
        Dim bSaveFailed As Boolean = False
        Dim oFin As New FinFee
        oFin.SetService(G_objService)
        For i = 0 To Me.CtlGridEdit1.Rows - 1
            ' A positive ID means the row was saved before, so the existing fee and account are
            ' loaded and edited in place.
            If G_objService.SB_MyVal(Me.CtlGridEdit1.CellData(i, 0)) > 0 Then
                oFin.LoadFromDB(Me.CtlGridEdit1.CellData(i, 0))
                ' Rows whose loaded fee or account points at a different order bill are skipped
                ' without being changed.
                If CType(oFin.Obj_Fee, SvcOrderFee).OrderBillID <> lOBL Or CType(oFin.Obj_Acc, SvcAccount).OrderBillID <> lOBL Then
                    Continue For
                End If
            Else
                ' A new row starts from cleared data tied to this order bill. SubSetAllID then
                ' adds any other link IDs passed in the query string.
                oFin.ClearData()
                CType(oFin.Obj_Acc, SvcAccount).OrderBillID = lOBL
                CType(oFin.Obj_Fee, SvcOrderFee).OrderBillID = lOBL
                Call SubSetAllID(oFin)

            End If

            ' Each field is copied only when the grid has that column; a negative index from
            ' CvtColNameToIdx means the column is absent. Most values go to both the account and
            ' the fee record, so the two stay in step.
            If Me.CtlGridEdit1.CvtColNameToIdx("FeeObjectNo") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).FeeObjectNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")), String)
                CType(oFin.Obj_Fee, SvcOrderFee).FeeObjectNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeObjectNo")), String)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("FeeTypeNo") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).FeeTypeNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")), String)
                CType(oFin.Obj_Fee, SvcOrderFee).FeeTypeNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeTypeNo")), String)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("AccountType") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).AccountType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("AccountType")), Integer)
                CType(oFin.Obj_Fee, SvcOrderFee).AccountType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("AccountType")), Integer)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("DepartmentNo") >= 0 Then
                CType(oFin.Obj_Fee, SvcOrderFee).DepartmentNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("DepartmentNo")), String)
                CType(oFin.Obj_Acc, SvcAccount).DepartmentNo = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("DepartmentNo")), String)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("CreditDebitType") >= 0 Then
                ' The page-level credit/debit type is written, not the cell value.
                CType(oFin.Obj_Acc, SvcAccount).CreditDebitType = lCreditDebitType
                CType(oFin.Obj_Fee, SvcOrderFee).CreditDebitType = lCreditDebitType
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).CurrencyType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType")), Integer)
                CType(oFin.Obj_Fee, SvcOrderFee).CurrencyType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CurrencyType")), Integer)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).UnitPrice = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice")), Decimal)
                CType(oFin.Obj_Fee, SvcOrderFee).UnitPrice = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("UnitPrice")), Decimal)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("Unit") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).Unit = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("Unit")), Decimal)
                CType(oFin.Obj_Fee, SvcOrderFee).Unit = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("Unit")), Decimal)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).TotalFeeAmount = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")), Decimal)
                ' The grid's TotalFeeAmount maps to FeeAmount on the fee but to TotalFeeAmount on
                ' the account.
                CType(oFin.Obj_Fee, SvcOrderFee).FeeAmount = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TotalFeeAmount")), Decimal)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("TaxRateType") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).TaxRateType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TaxRateType")), Integer)
                CType(oFin.Obj_Fee, SvcOrderFee).TaxRateType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TaxRateType")), Integer)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount") >= 0 Then
                ' Total tax is stored on the account record only.
                CType(oFin.Obj_Acc, SvcAccount).TotalTaxAmount = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TotalTaxAmount")), Decimal)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).TaxAmount = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount")), Decimal)
                CType(oFin.Obj_Fee, SvcOrderFee).TaxAmount = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TaxAmount")), Decimal)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("AccountPayType") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).AccountPayType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("AccountPayType")), Integer)
                ' The AccountPayType column feeds the account's pay type and the fee's FeePayType.
                CType(oFin.Obj_Fee, SvcOrderFee).FeePayType = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("AccountPayType")), Integer)
            End If
            If Me.CtlGridEdit1.CvtColNameToIdx("FeeNote") >= 0 Then
                CType(oFin.Obj_Acc, SvcAccount).AccountNote = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeNote")), String)
                CType(oFin.Obj_Fee, SvcOrderFee).FeeNote = CType(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("FeeNote")), String)
            End If
            ' Records whose account status is not ST_None are saved straight away. The else branch
            ' handles rows still at ST_None, which includes the freshly cleared new rows.
            If CType(oFin.Obj_Acc, SvcAccount).ObjStatus <> AWSysBase.SysConst.EditStatus.ST_None Then
                If oFin.SaveToDBNew Then
                Else
                    G_objService.Sys_WriteDebug("", oFin.ErrorMessage)
                    bSaveFailed = True
                End If

            Else
                ' New records get inner type 100, the current time and the maker from login
                ' parameter 101. The fee's department is reset to login parameter 100, replacing
                ' any department copied from the grid.
                CType(oFin.Obj_Acc, SvcAccount).InnerType = 100
                CType(oFin.Obj_Acc, SvcAccount).MakingDate = Now
                CType(oFin.Obj_Acc, SvcAccount).MakingPersonNo = G_objService.LG_GetParaStr(101)
                CType(oFin.Obj_Fee, SvcOrderFee).MakingDate = Now
                CType(oFin.Obj_Fee, SvcOrderFee).MakingPersonNo = G_objService.LG_GetParaStr(101)
                CType(oFin.Obj_Fee, SvcOrderFee).DepartmentNo = G_objService.LG_GetParaStr(100)


                ' Rows with a zero amount, no fee object or no fee type are skipped without error.
                ' This is how the unused seeded rows are left out.
                If CType(oFin.Obj_Acc, SvcAccount).TotalFeeAmount <> 0 And Len(CType(oFin.Obj_Acc, SvcAccount).FeeObjectNo) > 0 And Len(CType(oFin.Obj_Acc, SvcAccount).FeeTypeNo) > 0 Then
                    If oFin.SaveToDBNew Then
                        ' Writing the new ID back into column 0 makes a later save of the same
                        ' grid update this fee instead of inserting it again.
                        Me.CtlGridEdit1.CellData(i, 0) = CType(oFin.Obj_Fee, SvcOrderFee).OrderFeeID
                    Else
                        ' A failed save is written to the debug log and recorded. The loop goes on
                        ' with the next row.
                        G_objService.Sys_WriteDebug("", oFin.ErrorMessage)
                        bSaveFailed = True
                    End If

                End If

            End If
        Next
        ' The success message and the dialog close run only when no row failed to save. The page
        ' expects to run inside a parent dialog that defines G_DialogClose.
        If bSaveFailed Then
            Me.Response.Write("<script>alert('Save Failed!');</script>")
            Exit Sub
        End If
        Me.Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose(1);</script>")

        ' The grid is cleared only after a fully successful save; on failure it keeps the user's
        ' rows for another attempt.
        Me.CtlGridEdit1.ClearGridCtl(0)

    End Sub
    ''' <summary>
    ''' Copies every link ID that appears in the query string with a positive value onto the new fee
    ''' record. IDs that are absent or not positive leave the cleared defaults in place.
    ''' </summary>
    Private Sub SubSetAllID(ByRef oFin As Fennoza.AWFinMain.FinFee)

        ' This test reads OrderBillID from the query string, but the value written is lOBL, which
        ' may have been resolved from a car bill instead.
        If G_objService.SB_MyVal(Request.Item("OrderBillID")) > 0 Then
            CType(oFin.Obj_Acc, SvcAccount).OrderBillID = lOBL
            CType(oFin.Obj_Fee, SvcOrderFee).OrderBillID = lOBL
        End If
        If G_objService.SB_MyVal(Request.Item("ConBillID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).ConBillID = G_objService.SB_MyVal(Request.Item("ConBillID"))
        End If
        If G_objService.SB_MyVal(Request.Item("FinInterfaceID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).FinInterfaceID = G_objService.SB_MyVal(Request.Item("FinInterfaceID"))
        End If
        If G_objService.SB_MyVal(Request.Item("InMainID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).InMainID = G_objService.SB_MyVal(Request.Item("InMainID"))
        End If
        If G_objService.SB_MyVal(Request.Item("InvoiceID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).InvoiceID = G_objService.SB_MyVal(Request.Item("InvoiceID"))
        End If
        If G_objService.SB_MyVal(Request.Item("OrderProcessID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).OrderProcessID = G_objService.SB_MyVal(Request.Item("OrderProcessID"))
        End If
        If G_objService.SB_MyVal(Request.Item("OutPreMainID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).OutPreMainID = G_objService.SB_MyVal(Request.Item("OutPreMainID"))
        End If
        If G_objService.SB_MyVal(Request.Item("OutMainID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).OutMainID = G_objService.SB_MyVal(Request.Item("OutMainID"))
        End If
        ' The CarBillID parameter is stored as the fee's TrkCarBillID.
        If G_objService.SB_MyVal(Request.Item("CarBillID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).TrkCarBillID = G_objService.SB_MyVal(Request.Item("CarBillID"))
        End If



        If G_objService.SB_MyVal(Request.Item("TrkCarDetailID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).TrkCarDetailID = G_objService.SB_MyVal(Request.Item("TrkCarDetailID"))
        End If
        If G_objService.SB_MyVal(Request.Item("TruckBillID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).TruckBillID = G_objService.SB_MyVal(Request.Item("TruckBillID"))
        End If
        If G_objService.SB_MyVal(Request.Item("VoucherID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).VoucherID = G_objService.SB_MyVal(Request.Item("VoucherID"))
        End If
        If G_objService.SB_MyVal(Request.Item("FinInterfaceID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).FinInterfaceID = G_objService.SB_MyVal(Request.Item("FinInterfaceID"))
        End If
        If G_objService.SB_MyVal(Request.Item("Out1ID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).Out1ID = G_objService.SB_MyVal(Request.Item("Out1ID"))
        End If
        If G_objService.SB_MyVal(Request.Item("Out2ID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).Out2ID = G_objService.SB_MyVal(Request.Item("Out2ID"))
        End If
        If G_objService.SB_MyVal(Request.Item("Out3ID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).Out3ID = G_objService.SB_MyVal(Request.Item("Out3ID"))
        End If
        If G_objService.SB_MyVal(Request.Item("Out4ID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).Out4ID = G_objService.SB_MyVal(Request.Item("Out4ID"))
        End If
        If G_objService.SB_MyVal(Request.Item("Out5ID")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).Out5ID = G_objService.SB_MyVal(Request.Item("Out5ID"))
        End If
        ' UnitType is read from the query string here, not from the grid's UnitType column filled
        ' from the fee group.
        If G_objService.SB_MyVal(Request.Item("UnitType")) > 0 Then
            CType(oFin.Obj_Fee, SvcOrderFee).UnitType = G_objService.SB_MyVal(Request.Item("UnitType"))
        End If
    End Sub
End Class
