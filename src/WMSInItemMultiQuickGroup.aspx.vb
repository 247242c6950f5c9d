' Lets the user put several inbound items onto pallets in one step. The page reads a
' comma-separated list of item IDs from the request and reduces it to numeric IDs. On first load
' it fills an editable grid with the items whose palletized total still differs from their
' quantity, and the list view shows the existing pallet details for the same IDs. On save, each
' grid row with a positive quantity gets its own pallet and pallet detail at the chosen location.
' The item's dates and completion fields are then updated, and the grid is refilled through
' ShowData.
Option Explicit On 

Imports AWWebSvrCtl.SysPageBase
Imports Fennoza.AWFinMain
Partial Public Class WMSInItemMultiQuickGroup
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Rebuilt on every request by Page_Load before any use. It is then spliced directly into the
    ''' SQL of ShowEditData and ShowData and into strAttSQL, so it must only ever hold the output of
    ''' PrvSafeIDList.
    ''' </summary>
    Public strInItemIDs As String
    ''' <summary>
    ''' Stays False on every request except a save that reaches the end of BtnSave_ServerClick. It
    ''' is public, so the page's markup can read it.
    ''' </summary>
    Public bOK As Boolean = False
    ''' <summary>
    ''' Extra WHERE fragment handed to Ctllistview1 so the list view only shows pallet details of
    ''' the items being edited.
    ''' </summary>
    Public strAttSQL As String = ""
    Dim oMakeFee As New FunMakeFee
    Public strWareHouseNo As String = ""
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Request(...) looks up the name across the query string, form and cookies, so the ID list
        ' may come from either a link or a post.
        strInItemIDs = G_objService.SB_MyTrim(Request("InItemIDs"))
        ' Example: " 12, x ,007" becomes "12,7", and an empty or all-invalid value becomes "0".
        strInItemIDs = PrvSafeIDList(strInItemIDs)

        ' The grid is filled from the database only on the first load, so on postback the user's
        ' edited cells reach the save handler instead of being overwritten.
        If Not IsPostBack Then
            ShowEditData()
        Else
        End If
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InItemCargoNo")) = "MTMaterialNo',0,'%ROW%"
        ' The client handler receives the row and the current index of each dimension, weight,
        ' price and quantity column. Indexes come from CvtColNameToIdx at runtime, so reordering
        ' grid columns does not break OnGridTotalQty.
        Dim strScript1 As String = "onkeyup|OnGridTotalQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("InItemLength") & "," &
            CtlGridEdit1.CvtColNameToIdx("InItemWidth") & "," & CtlGridEdit1.CvtColNameToIdx("InItemHeight") & "," &
            CtlGridEdit1.CvtColNameToIdx("InPackageQty") & "," & CtlGridEdit1.CvtColNameToIdx("InItemVolumn") & "," &
            CtlGridEdit1.CvtColNameToIdx("InItemPri") & "," & CtlGridEdit1.CvtColNameToIdx("InItemAmount") & "," &
            CtlGridEdit1.CvtColNameToIdx("InItemWeight") & "," & CtlGridEdit1.CvtColNameToIdx("InItemTolWt") & "," &
            CtlGridEdit1.CvtColNameToIdx("InItemTolVol") & "," & CtlGridEdit1.CvtColNameToIdx("InQtyPerPackage") &
            "," & CtlGridEdit1.CvtColNameToIdx("InItemQty") & ")"
        ' The same handler is attached to both the per-package and the package-count columns, so
        ' typing in either one recomputes the row totals.
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InQtyPerPackage")) = strScript1
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPackageQty")) = strScript1

        ' Because PrvSafeIDList never returns an empty string, this stays a valid IN clause even
        ' when no usable IDs were passed.
        strAttSQL = " And WMSPalletDtl.InItemID In (" & strInItemIDs & ")"

        Ctllistview1.AttSQL = strAttSQL
        Ctllistview1.DoNewUpdate = 32

        ' The button text and tooltip are looked up by caption ID rather than hard-coded.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        PrvCheck()
    End Sub

    ''' <summary>
    ''' Splits on commas and keeps only tokens that parse as Long, re-emitting each in canonical
    ''' form. This guarantees the result is a syntactically valid numeric IN list.
    ''' </summary>
    Private Function PrvSafeIDList(ByVal strIDs As String) As String
        Dim lstIDs As New List(Of String)
        ' Split cannot be called on Nothing, so a missing request value is treated as empty.
        If strIDs Is Nothing Then strIDs = ""
        For Each strID As String In strIDs.Split(","c)
            Dim lngID As Long
            If Long.TryParse(strID.Trim(), lngID) Then lstIDs.Add(lngID.ToString())
        Next
        ' Returning "0" instead of "" keeps the "In (...)" clauses in the callers parseable.
        If lstIDs.Count = 0 Then Return "0"
        Return String.Join(",", lstIDs)
    End Function

    ''' <summary>
    ''' Selects the requested items whose palletized total (Fun_TotalPalletDtlPCS) differs from
    ''' InItemQty. Qty is the value of Fun_CanAddToPalletItem, which becomes the row's proposed
    ''' quantity.
    ''' </summary>
    Private Function ShowEditData() As Boolean
        Dim strAddTime As String

        strAddTime = G_objService.DB_GetFieldCaption(8005010)

        Dim rs As ADODB.Recordset
        Dim strSQL As String
        strSQL = "Select oInMain.Fun_CanAddToPalletItem(WMSInItem.InItemID) as Qty,WMSInItem.* From WMSInItem Where WMSInItem.InItemID in (" & strInItemIDs & ") and oInMain.Fun_TotalPalletDtlPCS(WMSInItem.InItemID)<>WMSInItem.InItemQty  "
        rs = G_objService.DB_ExecSelectSQL(strSQL, False)

        If Not rs.EOF Then
            ' Moving to the last record before reading RecordCount lets ADO report a real count;
            ' some cursor types report -1 until the recordset has been traversed.
            rs.MoveLast()
            Dim iRowCount As Integer = rs.RecordCount
            rs.MoveFirst()
            For I As Integer = 0 To iRowCount - 1
                CtlGridEdit1.AddRow()
                If G_objService.SB_MyVal(rs.Fields("Qty").Value) > 0 Then
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemID")) = G_objService.SB_MyVal(rs.Fields("InItemID").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemCargoNo")) = G_objService.SB_MyTrim(rs.Fields("InItemCargoNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemStyleNo")) = G_objService.SB_MyTrim(rs.Fields("InItemStyleNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemCodeNo")) = G_objService.SB_MyTrim(rs.Fields("InItemCodeNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ProductionDate")) = G_objService.DB_MyDate(rs.Fields("ProductionDate").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemQty")) = G_objService.SB_MyVal(rs.Fields("Qty").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InQtyPerPackage")) = G_objService.SB_MyVal(rs.Fields("InQtyPerPackage").Value)
                    ' Package count rounds up. For example, Qty 25 with 10 per package gives
                    ' Ceiling(2.5) = 3.
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InPackageQty")) = Math.Ceiling(G_objService.SB_MyVal(rs.Fields("Qty").Value) / G_objService.SB_MyVal(rs.Fields("InQtyPerPackage").Value))
                    ' The freeze flag is set only in row 0, and BtnSave_ServerClick reads each
                    ' pallet's flag from its own row.
                    CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag")) = 0
                End If
                rs.MoveNext()
            Next
        End If

    End Function
    ''' <summary>
    ''' Does the same fill as ShowEditData, with two differences: it drops the palletized-total
    ''' filter and clears the grid first. It reports through m_strErrorMsg when no item is returned,
    ''' and it is used to refresh the grid after a save.
    ''' </summary>
    Private Function ShowData() As Boolean
        Dim strAddTime As String

        strAddTime = G_objService.DB_GetFieldCaption(8005010)


        Dim rs As ADODB.Recordset
        Dim strSQL As String
        strSQL = "Select oInMain.Fun_CanAddToPalletItem(WMSInItem.InItemID) as Qty,WMSInItem.* From WMSInItem Where WMSInItem.InItemID  in (" & strInItemIDs & ") "
        rs = G_objService.DB_ExecSelectSQL(strSQL, False)
        If Not rs Is Nothing AndAlso Not rs.EOF Then
            ' Clears the rows that came back with the postback, so the refill does not append to
            ' them.
            CtlGridEdit1.ClearGridCtl(0)
            rs.MoveLast()
            Dim iRowCount As Integer = rs.RecordCount
            rs.MoveFirst()
            For I As Integer = 0 To iRowCount - 1
                CtlGridEdit1.AddRow()
                If G_objService.SB_MyVal(rs.Fields("Qty").Value) > 0 Then
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemID")) = G_objService.SB_MyVal(rs.Fields("InItemID").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemCargoNo")) = G_objService.SB_MyTrim(rs.Fields("InItemCargoNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemStyleNo")) = G_objService.SB_MyTrim(rs.Fields("InItemStyleNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemCodeNo")) = G_objService.SB_MyTrim(rs.Fields("InItemCodeNo").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("ProductionDate")) = G_objService.DB_MyDate(rs.Fields("ProductionDate").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InItemQty")) = G_objService.SB_MyVal(rs.Fields("Qty").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InQtyPerPackage")) = G_objService.SB_MyVal(rs.Fields("InQtyPerPackage").Value)
                    CtlGridEdit1.CellData(I, CtlGridEdit1.CvtColNameToIdx("InPackageQty")) = Math.Ceiling(G_objService.SB_MyVal(rs.Fields("Qty").Value) / G_objService.SB_MyVal(rs.Fields("InQtyPerPackage").Value))
                    CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag")) = 0
                End If
                rs.MoveNext()
            Next
        Else
            m_strErrorMsg = "已全部配货！"
        End If
    End Function

    ''' <summary>
    ''' Each grid row with an item that loads from the database and has a positive InItemQty cell
    ''' gets its own pallet plus one detail line. The item is updated afterwards.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim oPallet As New Tatium.AWWMSMain.WMSPallet
        Dim oPalletDtl As New Tatium.AWWMSMain.WMSPalletDtl
        Dim oInItem As New Tatium.AWWMSMain.WMSInItem
        Dim oMTMaterial As New Tatium.AWWMSMain.MTMaterial
        oPallet.SetService(G_objService)
        oPalletDtl.SetService(G_objService)
        oInItem.SetService(G_objService)
        oMTMaterial.SetService(G_objService)


        ' Without a location nothing is saved, no message is set, and the grid is not refreshed.
        If mtLocationNo.Value = "" Then
            Exit Sub
        End If

        For Row As Integer = 0 To CtlGridEdit1.Rows - 1
            ' A blank row, such as one skipped during fill, converts to 0 here.
            Dim lngDtlID As Integer = CInt(G_objService.SB_MyVal(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("InItemID"))))
            If oInItem.LoadFromDB(lngDtlID) Then
                ' The material is loaded by cargo number only so its KeepDay can set the expiry
                ' date below.
                oMTMaterial.LoadFromDB(oInItem.InItemCargoNo)
                If G_objService.SB_MyVal(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("InItemQty"))) > 0 Then
                    oPallet.SetService(G_objService)
                    ' oPallet is reused for every row. ClearData resets the previous row's values
                    ' so each save writes a separate pallet.
                    oPallet.ClearData(False)
                    oPallet.InMainID = oInItem.InMainID
                    oPallet.UseCount = 1
                    oPallet.AddType = 0
                    oPallet.PalletCargoNos = oInItem.InItemCargoNo
                    oPallet.PalletCargoNames = oInItem.InItemCodeNo
                    oPallet.MakingDate = Now()
                    oPallet.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oPallet.PltFreezeFlag = CInt(G_objService.SB_MyVal(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag"))))
                    oPallet.LocationNo = mtLocationNo.Value
                    If oPallet.SaveToDB(1) Then
                        oPalletDtl.SetService(G_objService)
                        oPalletDtl.ClearData(False)
                        oPalletDtl.InItemID = oInItem.InItemID
                        ' PalletID is read after SaveToDB succeeds, which links the detail to the
                        ' pallet just written.
                        oPalletDtl.PalletID = oPallet.PalletID
                        oPalletDtl.PalletInCount = CDec(G_objService.SB_MyVal(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("InItemQty"))))
                        ' The package count is recomputed from the posted quantity and the item's
                        ' stored per-package figure, not from the grid's InPackageQty cell.
                        oPalletDtl.PackageQty = CDec(Math.Ceiling(G_objService.SB_MyVal(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("InItemQty"))) / CDbl(oInItem.InQtyPerPackage)))
                        If oPalletDtl.SaveToDB(-1) Then
                            Dim rs As ADODB.Recordset
                            Dim strSQL As String
                            ' The palletized total is queried after the detail is saved, so it
                            ' already includes this row's quantity.
                            strSQL = "Select oInMain.Fun_TotalPalletDtlPCS(WMSInItem.InItemID) as Qty from  WMSInItem where InItemID='" & lngDtlID & "'"
                            rs = G_objService.DB_ExecSelectSQL(strSQL, False)
                            If Not rs.EOF Then
                                oInItem.ProductionDate = G_objService.DB_MyDate(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("ProductionDate")))
                                ' Expiry is the production date plus KeepDay days. For example, a
                                ' KeepDay of 30 puts expiry 30 days after the posted production
                                ' date.
                                oInItem.ExpiryDate = DateAdd(DateInterval.DayOfYear, CDbl(oMTMaterial.KeepDay), G_objService.DB_MyDate(CtlGridEdit1.CellData(Row, CtlGridEdit1.CvtColNameToIdx("ProductionDate"))))
                                ' When the palletized total equals the item quantity, the item is
                                ' stamped as finished with the current time and user. Otherwise
                                ' those fields are reset to the sentinel date and an empty person,
                                ' so a partially palletized item reads as unfinished.
                                If G_objService.SB_MyVal(rs.Fields("Qty").Value) = CDbl(oInItem.InItemQty) Then
                                    oInItem.OverDate = Now()
                                    oInItem.OverPersonNo = G_objService.LG_GetParaStr(101)
                                    oInItem.SaveToDB()
                                Else
                                    oInItem.OverDate = CDate("1900-1-1")
                                    oInItem.OverPersonNo = ""
                                    oInItem.SaveToDB()
                                End If
                            End If
                        Else
                            ' m_strErrorMsg is overwritten by each failing row, so after the loop
                            ' only the last failure's message remains.
                            m_strErrorMsg = oPalletDtl.ErrorMessage
                        End If
                    Else
                        m_strErrorMsg = oPallet.ErrorMessage
                    End If
                End If
            End If
        Next

        ' Refills the grid from the database so the remaining quantities reflect what was just
        ' saved. bOK is set even when some rows failed.
        ShowData()
        bOK = True
    End Sub

    Private Sub PrvCheck()
    End Sub
End Class
