' Lets a user enter cargo item rows in an editable grid and saves them as items of one order.
' Page_Load finds the order id, from OMSLSID or, when HBID is positive, from a loaded bill, then
' seeds ten rows on the first request and attaches key-up scripts that recompute Amount. The save
' button runs SaveEditGrid, which copies each row into one shared item object, saves rows with a
' positive quantity, then calls MakeLSTotal and UpdatePO for the order and sets lOK to 1.
Imports ADODB
Imports AWFMSMain
Imports AWSysMonthGrp
Imports AWFinMain
Imports AWSysBase.SysConst
Imports AWSvcMain

Partial Class FMSLSCargoQuick
    Inherits AWWebSvrCtl.SysPageBase

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Order id written onto every saved row; Page_Load sets it on each request, so it is filled in
    ''' again before the save handler runs on postback.
    ''' </summary>
    Public lOMSLSID As Integer
    ''' <summary>
    ''' A single item object is reused for all grid rows, so SaveEditGrid resets it at the start of
    ''' each row.
    ''' </summary>
    Public oLSItem As New OMSLSOrderItem
    Dim oLS As New OMSLSOrder
    ''' <summary>
    ''' Starts at 0 on each request and becomes 1 only after SaveEditGrid has finished its row loop.
    ''' </summary>
    Public lOK As Integer = 0

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim i As Integer

        lOMSLSID = G_objService.SB_MyVal(Request.Item("OMSLSID"))
        Dim lHBID As Object = G_objService.SB_MyVal(Request.Item("HBID"))
        ' A positive HBID replaces the OMSLSID value with the bill's order id; if the bill does
        ' not load, the method returns before the grid is seeded or given scripts.
        If lHBID > 0 Then
            Dim oCBPartBill As New AWFMSMain.SvcCBPartBill
            oCBPartBill.SetService(G_objService)
            If oCBPartBill.LoadFromDB(lHBID) = True Then
                lOMSLSID = oCBPartBill.Obj_HBill.OMSLSOrderID
            Else
                Exit Sub
            End If
        End If

        ' Ten rows are added only on the first request, each starting with CurrencyType 1.
        If Not IsPostBack Then
            For i = 0 To 9
                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CurrencyType")) = 1
            Next
        End If

        '设置默认脚本
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("MatnrNo")) = _
            "MTMaterialNo',0,'%ROW%"
        ' Column indexes are looked up by name, so the script follows the columns wherever they
        ' sit; with UnitPrice, OrderQty and Amount at 5, 6 and 7 the text is
        ' "onkeyup|OnGridTotalFee(%ROW%,5,6,7)".
        Dim sScript As String = "onkeyup|OnGridTotalFee(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("OrderQty") & "," & CtlGridEdit1.CvtColNameToIdx("Amount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = sScript

        ' The same script goes on OrderQty, so a key-up in either the price or the quantity column
        ' triggers the same Amount recalculation.
        sScript = "onkeyup|OnGridTotalFee(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("OrderQty") & "," & CtlGridEdit1.CvtColNameToIdx("Amount") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("OrderQty")) = sScript

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call SaveEditGrid()
    End Sub

    Private Sub SaveEditGrid()
        Dim i As Integer
        oLSItem.SetService(G_objService)
        oLS.SetService(G_objService)

        ' Every grid row is visited, including rows the user left empty.
        For i = 0 To CtlGridEdit1.Rows - 1
            ' Status and data are reset before each row because the same object was filled, and
            ' possibly saved, for the previous row.
            oLSItem.ObjStatus = SysObjStatusConstants.SB_STATUS_INIT
            oLSItem.ClearData(False)
            oLSItem.OMSLSOrderID = lOMSLSID
            With CtlGridEdit1
                ' A field is copied only when the grid has a column of that name (index 0 or
                ' more); a missing column leaves that field as ClearData left it.
                If .CvtColNameToIdx("POSONo") >= 0 Then oLSItem.POSONo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("POSONo")))
                If .CvtColNameToIdx("MatnrNo") >= 0 Then oLSItem.MatnrNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("MatnrNo")))
                If .CvtColNameToIdx("CargoNo") >= 0 Then oLSItem.CargoNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("CargoNo")))
                If .CvtColNameToIdx("UNo") >= 0 Then oLSItem.UNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("UNo")))
                If .CvtColNameToIdx("CurrencyType") >= 0 Then oLSItem.CurrencyType = G_objService.SB_MyVal(.CellData(i, .CvtColNameToIdx("CurrencyType")))
                If .CvtColNameToIdx("OrderQty") >= 0 Then oLSItem.OrderQty = G_objService.SB_MyVal(.CellData(i, .CvtColNameToIdx("OrderQty")))
                If .CvtColNameToIdx("OrderNetWT") >= 0 Then oLSItem.OrderNetWT = G_objService.SB_MyVal(.CellData(i, .CvtColNameToIdx("OrderNetWT")))
                If .CvtColNameToIdx("UnitType") >= 0 Then oLSItem.UnitType = G_objService.SB_MyVal(.CellData(i, .CvtColNameToIdx("UnitType")))
                If .CvtColNameToIdx("CargoName") >= 0 Then oLSItem.CargoName = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("CargoName")))
                If .CvtColNameToIdx("UnitPrice") >= 0 Then oLSItem.UnitPrice = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("UnitPrice")))
                If .CvtColNameToIdx("Amount") >= 0 Then oLSItem.Amount = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("Amount")))
                If .CvtColNameToIdx("CargoNameE") >= 0 Then oLSItem.CargoNameE = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("CargoNameE")))
                If .CvtColNameToIdx("Gremarks") >= 0 Then oLSItem.GRemarks = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("Gremarks")))
                If .CvtColNameToIdx("PackageNo") >= 0 Then oLSItem.PackageNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("PackageNo")))
                If .CvtColNameToIdx("classNo") >= 0 Then oLSItem.classNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("classNo")))
                If .CvtColNameToIdx("OrderVol") >= 0 Then oLSItem.OrderVol = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("OrderVol")))
                If .CvtColNameToIdx("OrgCountryNo") >= 0 Then oLSItem.OrgCountryNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("OrgCountryNo")))
                If .CvtColNameToIdx("DNSNNo") >= 0 Then oLSItem.DNSNNo = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("DNSNNo")))
                If .CvtColNameToIdx("ShipmentNumber") >= 0 Then oLSItem.ShipmentNumber = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("ShipmentNumber")))
                If .CvtColNameToIdx("DeliveryNumber") >= 0 Then oLSItem.DeliveryNumber = G_objService.SB_MyTrim(.CellData(i, .CvtColNameToIdx("DeliveryNumber")))

            End With
            ' The not-yet-transferred quantity starts equal to the full ordered quantity.
            oLSItem.NoTransQty = oLSItem.OrderQty
            ' Rows whose quantity converts to 0 or less are not saved and trigger no total or
            ' order update.
            If oLSItem.OrderQty > 0 Then
                oLSItem.SaveToDB()
                ' Totals and UpdatePO run once for each saved row, right after that row is
                ' written, always for the same order id.
                oLS.MakeLSTotal(oLSItem.OMSLSOrderID)
                oLS.UpdatePO(oLSItem.OMSLSOrderID)
            End If
        Next
        ' Set even when no row had a positive quantity and nothing was saved.
        lOK = 1

    End Sub

End Class
