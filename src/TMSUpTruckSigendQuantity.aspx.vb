' Lets an authorised user register signed-for quantities, weights and volumes against the
' transport items of one truck car bill. Page_Load first gates access on a system parameter. On
' the first load it then fills CtlGridEdit1 with one row per transport item of the bill named in
' the query string, and that grid is the only data carried to the save step. BtnSave_ServerClick
' checks each row's signed weight against its cargo item before SaveToDB writes anything. SaveToDB
' then writes the signed figures and a sign date row by row and reports the outcome through
' m_strErrorMsg.
Imports System.Web.UI
Imports AWWebSvrCtl.SysPageBase
Imports Tatium.AWTruckMain

Public Class TMSUpTruckSigendQuantity
    Inherits AWWebSvrCtl.SysPageBase

    Private lMyTrkCarBillID As Integer = Nothing
    Private lMyOrderBillID As Integer = Nothing
    ''' <summary>
    ''' Site type comes from the query string, and a value of 11 makes Page_Load replace every row's
    ''' destination code with "0002".
    ''' </summary>
    Private lMySiteType As Integer = 0
    Dim oTrkStock As New Tatium.AWTruckMain.TrkStock
    Dim oTrkTransItem As New Tatium.AWTruckMain.TrkTransItem
    ''' <summary>
    ''' lok is set to 1 only when save-time validation rejects the grid, while a successful or
    ''' skipped save leaves it at 0.
    ''' </summary>
    Public lok As Integer = 0, strTitle As String = ""
    Private strTransBillID As String

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oTrkStock.SetService(G_objService)
        oTrkTransItem.SetService(G_objService)
        ' SB_MyVal turns the query value into a number, and this ID selects which bill's items are
        ' loaded and is checked again in SaveToDB.
        lMyTrkCarBillID = G_objService.SB_MyVal(Request.Item("TrkCarBillID"))
        lMySiteType = G_objService.SB_MyVal(Request.Item("SiteType"))
        Dim usedCustomerNo As String = G_objService.LG_GetParaStr(101)
        ' Only the six listed values of parameter 101 may use the page; any other value writes an
        ' alert script and stops, so neither the grid nor the save button caption is set on that
        ' request.
        If G_objService.LG_GetParaStr(101) <> "ZSQ-ZT" And
            G_objService.LG_GetParaStr(101) <> "FSXLD-09" And
            G_objService.LG_GetParaStr(101) <> "HD17" And
            G_objService.LG_GetParaStr(101) <> "HD18" And
            G_objService.LG_GetParaStr(101) <> "JZX-ZT" And
            G_objService.LG_GetParaStr(101) <> "HD01" Then
            Response.Write("<script>" & "alert('用户无权限!'); G_DialogClose(1);" & "</script>")
            Exit Sub
        End If
        Dim iniSql As String = ""
        Dim tmpDT As DataTable = Nothing
        ' The grid is filled only on the first load, so on a postback its cells, including user
        ' edits, are what the save step reads.
        If Not IsPostBack Then
            ' The sign date defaults to now, and SaveToDB writes this value into each saved row's
            ' cargo item sign date.
            dtOrderNode9Date.Value = Now
            iniSql = ""
            iniSql &= vbCrLf & "Select "
            iniSql &= vbCrLf & vbTab & "TrkTransItem.TrkTransItemID,"
            iniSql &= vbCrLf & vbTab & "TrkTransBill.TrkTransBillID,"
            iniSql &= vbCrLf & vbTab & "SvcOrderBill.OrderBillID,"
            iniSql &= vbCrLf & vbTab & "TrkTransItem.TrkCargoItemID,"
            iniSql &= vbCrLf & vbTab & "SvcOrderBill.OrderBillCode,"
            iniSql &= vbCrLf & vbTab & "SvcOrderBill.SubOrderBillCode,"
            iniSql &= vbCrLf & vbTab & "SvcOrderCustomer.CustomerCode,"
            iniSql &= vbCrLf & vbTab & "MTObject.ObjectNameC,"
            ' IsNull makes missing quantities, weights and volumes come back as 0, so these grid
            ' cells hold 0 rather than a null.
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemQty,0) As TransItemQty,"
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemVol,0) As TransItemVol,"
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemWT,0) As TransItemWT,"
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSignQty,0) As TransItemSignQty,"
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSignWT,0) As TransItemSignWT,"
            iniSql &= vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSignVol,0) As TransItemSignVol,"
            iniSql &= vbCrLf & vbTab & "TrkCarBill.LocDestNo"
            iniSql &= vbCrLf & vbTab & ",TrkCargoItem.CargoItemPerWT"
            iniSql &= vbCrLf & "From"
            ' All joins are inner, so a transport item that lacks a cargo item, order, order
            ' customer or matching object row is left out of the grid and is never signed here.
            iniSql &= vbCrLf & vbTab & "TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID"
            iniSql &= vbCrLf & vbTab & "Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
            iniSql &= vbCrLf & vbTab & "inner join TrkCargoItem On TrkTransItem.TrkCargoItemID =TrkCargoItem.TrkCargoItemID"
            iniSql &= vbCrLf & vbTab & "Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
            iniSql &= vbCrLf & vbTab & "Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            iniSql &= vbCrLf & vbTab & "Inner Join MTObject On SvcOrderCustomer.CustomerNo = MTObject.ObjectNo"
            iniSql &= vbCrLf & "Where "
            iniSql &= vbCrLf & vbTab & "TrkCarBill.TrkCarBillID = " & lMyTrkCarBillID
            ' The query returns one row per transport item of the bill; if it returns none, the
            ' grid stays empty and a save does nothing per row.
            tmpDT = G_objService.DB_ExecSelectSQLTable(iniSql, False)
            ' The grid is cleared before rows are added, so grid row ii lines up with table row ii
            ' in the loop below.
            CtlGridEdit1.ClearGridCtl(0)
            If tmpDT.Rows.Count > 0 Then
                For ii As Integer = 0 To tmpDT.Rows.Count - 1
                    CtlGridEdit1.AddRow()
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TrkTransItemID"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("OrderBillID")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("OrderBillID"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("TrkCargoItemID"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("OrderBillCode")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("OrderBillCode"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("SubOrderBillCode")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("SubOrderBillCode"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("CustomerCode")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("CustomerCode"))
                    ' The CustomerNo column receives the object's display name ObjectNameC, not a
                    ' number.
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("CustomerNo")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("ObjectNameC"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemQty")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemQty"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemWT")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemWT"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemVol")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemVol"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignQty")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemSignQty"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemSignWT"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignVol")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("TransItemSignVol"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = G_objService.SB_MyTrim(tmpDT.Rows(ii).Item("LocDestNo"))
                    CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = G_objService.SB_MyVal(tmpDT.Rows(ii).Item("CargoItemPerWT"))
                    If lMySiteType = 11 Then
                        CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = "0002"
                    End If
                Next
            End If
        End If

        ' Captions are looked up by numeric ID on every allowed request, postbacks included.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim oTrkCargoItem As New Fennoza.AWTruckMain.TrkCargoItem
        oTrkCargoItem.SetService(G_objService)
        ' Validation finishes for every row before anything is saved, so one bad row blocks the
        ' whole save. Example: cargo weight 30, already signed 10, bad 2, small 1; entering 20
        ' gives 10+20-2-1=27 and passes, while entering 25 gives 32 and is reported.
        For ii As Integer = 0 To CtlGridEdit1.Rows - 1
            ' A row whose cargo item fails to load is not checked here.
            If oTrkCargoItem.LoadFromDB(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))) Then
                If oTrkCargoItem.CargoItemSignWT + CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) - oTrkCargoItem.CargoItemBadWT - oTrkCargoItem.CargoItemSmallWT > oTrkCargoItem.CargoItemWT Then
                    ' Messages accumulate, each tagged with the 1-based row number.
                    m_strErrorMsg &= vbCrLf & " 第 " & (ii + 1) & "行，签收吨数已超出，请核实数据。"
                End If
            End If
        Next
        If m_strErrorMsg.Length > 0 Then
            lok = 1
            Exit Sub
        End If
        SaveToDB()
    End Sub
    Private Sub SaveToDB()
        ' Nothing is written and no message is set unless the bill ID is positive and the car bill
        ' loads.
        If lMyTrkCarBillID > 0 Then
            Dim oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
            oTrkCarBill.SetService(G_objService)
            ' This local transport item object is used for the writes instead of the page-level
            ' one.
            Dim oTrkTransItem As New Tatium.AWTruckMain.TrkTransItem
            oTrkTransItem.SetService(G_objService)
            If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) Then
                Dim ii As Integer
                Dim oFee As New Fennoza.AWFinMain.FinFee
                oFee.SetService(G_objService)
                Dim StkQty As Integer = 0, lCargoItemID As Integer = 0, lTrkTransItemID As Integer = 0, dQty As Decimal, dvol As Decimal, dwt As Decimal,
                    dSignQty As Decimal, dSignWT As Decimal, dSignVol As Decimal
                ' Values are read from the posted grid, so the edits made in the browser are what
                ' get saved.
                For ii = 0 To CtlGridEdit1.Rows - 1
                    lTrkTransItemID = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")))
                    lCargoItemID = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")))
                    dQty = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemQty")))
                    dvol = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemVol")))
                    dwt = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemWT")))
                    dSignQty = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignQty")))
                    dSignWT = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")))
                    dSignVol = G_objService.SB_MyVal(CtlGridEdit1.CellData(ii, CtlGridEdit1.CvtColNameToIdx("TransItemSignVol")))
                    ' A row whose transport item cannot be loaded is skipped without a message.
                    If oTrkTransItem.LoadFromDB(lTrkTransItemID) Then
                        ' Only signed weight decides here: a zero or negative weight replaces all
                        ' three signed figures with full receipt, even if quantity or volume was
                        ' entered. Example: weight 20, bad 1, small 0.5 gives a signed weight of
                        ' 18.5.
                        If dSignWT <= 0 Then
                            '无签收，则全部签收
                            dSignWT = oTrkTransItem.TransItemWT - oTrkTransItem.TransItemBadWT - oTrkTransItem.TransItemSmallWT
                            dSignQty = oTrkTransItem.TransItemQty - oTrkTransItem.TransItemBadQty - oTrkTransItem.TransItemSmallQty
                            dSignVol = oTrkTransItem.TransItemVol - oTrkTransItem.TransItemBadVol - oTrkTransItem.TransItemSmallVol
                        End If
                        oTrkTransItem.TransItemSignQty = dSignQty
                        oTrkTransItem.TransItemSignWT = dSignWT
                        oTrkTransItem.TransItemSignVol = dSignVol
                        If oTrkTransItem.SaveToDB() Then
                            ' The sign date is written only after the item saves; a failed update
                            ' sets the error message, but the remaining rows are still processed.
                            If Not (G_objService.DB_ExecUpdateSQL("Update TrkCargoItem Set CargoItemSignDate='" & dtOrderNode9Date.Value & "' Where TrkCargoItemID=" & lCargoItemID, False)) Then
                                m_strErrorMsg = "运单签收数量登记错误!"
                            End If
                        Else
                            ' The message is assigned rather than appended, so several failures
                            ' show as one message.
                            m_strErrorMsg = "运单签收数量登记错误!"
                        End If
                    End If
                Next
                ' The success text appears only if no row set an error.
                If m_strErrorMsg.Length = 0 Then m_strErrorMsg = "运单签收成功!"
            End If
        End If
    End Sub
End Class
