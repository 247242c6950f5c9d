' Creates a transport car bill for the carrier chosen on the page, then either moves the orders of
' an existing car bill onto it or stows posted stock onto it. Page_Load reads CarBillID,
' CarBillType and CaropType from the request into fields before the save button's click handler
' runs. The handler calls SaveToObj to fill oTrkCarBill from the form and from the first posted
' key, saves it, and records an order node and a status change. It then branches on whether
' CarBillID was positive. The page-level objects get G_objService through SetService before their
' methods are called.
Imports Tatium.AWTruckMain
Imports Tatium.AWTruckBase
Imports Tatium.FRMMain.TGlobalFuncClass
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports AWWebSvrCtl.CustomControls.CtlPassValueConsts
Imports AWWebSvrCtl.CustomControls.PassValueAry

Partial Public Class TMSTransCompany
    Inherits AWWebSvrCtl.SysPageBase
    Public oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill    '运单
    Private oCarBill As New Tatium.AWTruckMain.TrkCarBill   '配载
    Public oOBLNode As New Tatium.AWTruckMain.SvcOrderNode       '接单网点
    ''' <summary>
    ''' Set from the request on every load; a positive value sends the save handler down the
    ''' move-orders branch, anything else down the stowage branch.
    ''' </summary>
    Private lMyCarBillID As Integer = -1
    Private lMyCarBillType As Integer = 0
    Private lMyCarBillOpType As Integer = 0


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oTrkCarBill.SetService(G_objService)
        oOBLNode.SetService(G_objService)
        Dim lState As AWSysBase.SysConst.SysObjStatusConstants

        lMyCarBillID = G_objService.SB_MyVal(Request("CarBillID"))                  '运单ID
        lMyCarBillType = G_objService.SB_MyVal(Request("CarBillType"))              '单据状态
        lMyCarBillOpType = G_objService.SB_MyVal(Request("CaropType"))              '运单操作类型

        ' Button text and tooltip come from caption lookups and are reassigned on every request,
        ' postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim lNewCarBillID As Integer
        Dim MyError As String = ""
        ' SaveToObj must run first, because SaveToDB persists what it put on oTrkCarBill, and the
        ' TrkCarBillID read after the save is what the order node, status change and relinking
        ' use.
        SaveToObj()

        If oTrkCarBill.SaveToDB() = True Then
            '接单网点
            oOBLNode.ClearData()
            ' The order node can only be written after the car bill saves, since it needs the
            ' saved bill's TrkCarBillID.
            oOBLNode.TrkCarBillID = oTrkCarBill.TrkCarBillID                    '运单ID
            oOBLNode.OrderNode1Flag = 1                                         '是否北方
            oOBLNode.OrderNode1PersonNo = G_objService.LG_GetParaStr(101)       '用户编号
            oOBLNode.OrderNode1Date = Now()                                     '日期
            oOBLNode.SaveToDB()

            oTrkCarBill.SubMakeCarBillStatusChg(oTrkCarBill.TrkCarBillID, CType(5, AWSysBase.SysConst.TMSCarBillStatus), Now, False)

            lNewCarBillID = G_objService.SB_MyVal(oTrkCarBill.TrkCarBillID)
        Else
            ' The message is JavaScript-string-encoded so quotes in it cannot end the alert
            ' literal; the handler then stops, so neither branch below runs.
            Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(oTrkCarBill.ErrorMessage) & "')</script>")
            Exit Sub
        End If

        If lMyCarBillID > 0 Then

            Dim oTrkCarBillNew As New Tatium.AWTruckMain.TrkCarBill
            oTrkCarBillNew.SetService(G_objService)
            If oTrkCarBillNew.LoadFromDB(lMyCarBillID) Then
                Dim strSQL As String = ""
                ' These rows are read before the update below re-points them, so dtTemp still
                ' lists the orders that belonged to the old bill.
                strSQL = "select TrkTransBillID,OrderBillID " & "" &
                    " from TrkTransBill Where TrkCarBillID=" & lMyCarBillID

                Dim dtTemp As DataTable = Nothing
                dtTemp = G_objService.DB_ExecSelectSQLTable(strSQL)


                ' With a new ID of zero or less, the existing links stay on the old bill and the
                ' new bill's status is not rewritten here.
                If lNewCarBillID > 0 Then
                    G_objService.DB_ExecUpdateSQL("Update TrkTransBill set TrkCarBillID=" & lNewCarBillID & " Where TrkCarBillID=" & lMyCarBillID)
                    G_objService.DB_ExecUpdateSQL("Update TrkCarBill set CarBillStatus=5 Where TrkCarBillID=" & lNewCarBillID)
                End If

                If dtTemp.Rows.Count > 0 Then
                    For i As Integer = 0 To dtTemp.Rows.Count - 1
                        '为每一个填写TrkTransBill
                        Dim oTrkTransBill As New Tatium.AWTruckMain.TrkTransBill
                        oTrkTransBill.SetService(G_objService)
                        oTrkTransBill.OrderBillID = G_objService.SB_MyVal(dtTemp.Rows(i).Item("OrderBillID"))
                        ' Each recreated TrkTransBill carries the old bill's ID, while the
                        ' original rows now carry the new ID after the update above.
                        oTrkTransBill.TrkCarBillID = lMyCarBillID
                        oTrkTransBill.MakingDate = Now()
                        oTrkTransBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        ' After each save, a log entry for that order names the old bill's flow
                        ' number first and the new one second, keyed by the order and the new bill
                        ' ID.
                        oTrkTransBill.SaveToDB()
                        '写日志
                        oTrkCarBill.MakeG_MakeLogTMSOrderBill(G_objService, "订单从运单(" & oTrkCarBillNew.CarBillFlowNo & ") 移动到下一个运单（" _
                                                              & oTrkCarBill.CarBillFlowNo & "）",
                                                              G_objService.SB_MyVal(dtTemp.Rows(i).Item("OrderBillID")),
                                                              lNewCarBillID)
                    Next
                End If
                ' Runs whenever the old bill loaded, even when it had no transport rows.
                G_objService.DB_ExecUpdateSQL("Update TrkCarBill Set CarBillStatus = 200 where TrkCarBillID=" & lMyCarBillID)
            End If
        Else
            '配载
            Dim lTrkStockID As Integer = -1
            Dim lTrkStockItemID As Integer = -1
            Dim dQty As Double
            Dim i As Integer
            ' Starts at 1 rather than 0 so it can be compared with the loop counter's final value,
            ' which ends one past the key count.
            Dim lSuccessCount As Integer = 1
            Dim lKeyID As String = G_objService.SB_MyTrim(Request("lKeyID"))
            Dim dQtyList As String = G_objService.SB_MyTrim(Request("dQty"))

            ' Without posted quantities, each key is a whole TrkStockID; with them, each key is a
            ' TrkStockItemID stowed in the given quantity.
            If dQtyList = "" Then
                Dim lCnt As Integer = G_objService.SB_SeperateGetCount(lKeyID, ",")
                For i = 1 To lCnt
                    lTrkStockID = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(lKeyID, i, ","))
                    oCarBill.SetService(G_objService)
                    If oCarBill.MakeStowageStock(lNewCarBillID, lTrkStockID, "") = True Then
                        oCarBill.MakeStatusStowage(lNewCarBillID)
                        lSuccessCount = lSuccessCount + 1
                    Else
                        MyError = MyError & "  " & lTrkStockID & oCarBill.ErrorMessage
                    End If

                Next
            Else
                Dim lCnt As Integer = G_objService.SB_SeperateGetCount(lKeyID, ",")
                For i = 1 To lCnt
                    lTrkStockItemID = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(lKeyID, i, ","))
                    ' Quantities pair with keys by position, so both lists must share an order;
                    ' for example, lKeyID "7,9" with dQty "2.5,4" stows 2.5 of item 7 and 4 of
                    ' item 9.
                    dQty = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(dQtyList, i, ","))
                    oCarBill.SetService(G_objService)

                    If oCarBill.MakeStowageStockItem(lNewCarBillID, lTrkStockItemID, "", -1, dQty, -1) = True Then
                        oCarBill.MakeStatusStowage(lNewCarBillID)
                        lSuccessCount = lSuccessCount + 1
                    Else
                        MyError = MyError & "  " & lTrkStockItemID & oCarBill.ErrorMessage
                    End If
                Next
            End If

            ' A VB For counter ends one past its upper bound, so i is lCnt+1 and matches
            ' lSuccessCount only if every item succeeded. For example, with 3 keys all stowed,
            ' both are 4; with one failure, lSuccessCount is 3. With no keys the loop never runs,
            ' i becomes 1, and the success alert shows.
            If i = lSuccessCount Then
                Response.Write("<script>alert('配载完成');window.close();</script>")
            Else
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(MyError & " 配载失败") & "')</script>")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills oTrkCarBill from the form, the request fields and the logged-in user. It then derives
    ''' load and destination site numbers by following the first posted key to its stock row, that
    ''' row's order, the order's port city numbers, the MTCity names and finally MTSite.
    ''' </summary>
    Private Sub SaveToObj()
        oTrkCarBill.TruckCarrierNo = mtTruckCarrierNo.Value                     '承运商

        oTrkCarBill.MakingPersonNo = G_objService.LG_GetParaStr(101)     '制单人员编号
        oTrkCarBill.CarBillType = lMyCarBillType
        oTrkCarBill.MakingDate = Now()                          '制单日期
        oTrkCarBill.CarTypeNo = 0                               '车辆类型编号
        oTrkCarBill.CarBillOpType = lMyCarBillOpType

        Dim myLoadCity As String = ""
        Dim myDestCity As String = ""
        Dim myLoadCityNo As String = ""
        Dim myDebstCityNo As String = ""


        Dim sqlstr As String = ""
        Dim dtTemp As DataTable = Nothing

        Dim ydList As String = G_objService.SB_MyTrim(Request("lKeyID"))
        ' Only the first ID in lKeyID is used. It is a TrkStockID, or a TrkStockItemID when dQty is
        ' posted (then its stock is used), to find the order that supplies the load and
        ' destination cities.
        Dim ydid As Integer = G_objService.SB_MyVal(G_objService.SB_SeperateGetItem(ydList, 1, ","))
        If G_objService.SB_MyTrim(Request("dQty")) <> "" Then
            Dim oStockItem As New Tatium.AWTruckMain.TrkStockItem
            oStockItem.SetService(G_objService)
            ' When quantities are posted the key is a stock item, so its parent TrkStockID
            ' replaces it; if the item does not load, -1 is used.
            ydid = If(oStockItem.LoadFromDB(ydid), oStockItem.TrkStockID, -1)
        End If

        Dim OrderBillidyd As Integer = -1
        sqlstr = "Select TrkStock.OrderBillID From TrkStock where TrkStock.TrkStockID=" & ydid
        dtTemp = G_objService.DB_ExecSelectSQLTable(sqlstr)
        If (Not dtTemp Is Nothing) Then
            If dtTemp.Rows.Count > 0 Then
                ' OrderBillidyd stays -1 when no stock row matches.
                OrderBillidyd = G_objService.SB_MyVal(dtTemp.Rows(0).Item("OrderBillID"))
            End If
        End If


        Dim oTrkOrderBill As New Tatium.AWTruckMain.TrkOrderBill
        oTrkOrderBill.SetService(G_objService)
        ' LocLoadNo and LocDestNo are only assigned inside this block, so if the order does not
        ' load they keep whatever value oTrkCarBill already had.
        If oTrkOrderBill.LoadFromDB(OrderBillidyd) = True Then
            myLoadCityNo = CStr(oTrkOrderBill.Obj_Port.LoadCityNo)
            myDebstCityNo = CStr(oTrkOrderBill.Obj_Port.DestCityNo)

            Dim strcity1 As String = ""
            Dim strcity2 As String = ""
            '+++ 订货地

            sqlstr = "Select MTCity.CityNameC From MTCity where CityNo='" & Replace(myLoadCityNo, "'", "''") & "'"
            ' City numbers are embedded as quoted SQL literals with single quotes doubled.
            dtTemp = G_objService.DB_ExecSelectSQLTable(sqlstr)
            If (Not dtTemp Is Nothing) Then
                If dtTemp.Rows.Count > 0 Then
                    strcity1 = G_objService.SB_MyTrim(dtTemp.Rows(0).Item("CityNameC"))
                    ' The city name is cut at the first 市 character and only the part before it is
                    ' kept, so 上海市 becomes 上海 and a name without 市 stays whole. The result must
                    ' equal a SiteNameC exactly to yield a site number.
                    myLoadCity = strcity1.Split(New Char() {"市"c})(0)


                    sqlstr = "Select MTSite.SiteNo From MTSite Where SiteNameC='" & Replace(myLoadCity, "'", "''") & "'"
                    dtTemp = G_objService.DB_ExecSelectSQLTable(sqlstr)
                    If (Not dtTemp Is Nothing) Then
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first matching site is used; with no match, LocLoadNo is
                            ' left unchanged.
                            oTrkCarBill.LocLoadNo = G_objService.SB_MyTrim(dtTemp.Rows(0).Item("SiteNo"))
                        End If
                    End If
                End If
            End If

            '-----------------------------------------------------
            'LocLoadNo

            '+++ 目的地
            sqlstr = "Select MTCity.CityNameC From MTCity where CityNo='" & Replace(myDebstCityNo, "'", "''") & "'"
            ' The destination lookup repeats the same steps independently of the load side, so one
            ' of LocLoadNo and LocDestNo can be filled while the other is not.
            dtTemp = G_objService.DB_ExecSelectSQLTable(sqlstr)
            If (Not dtTemp Is Nothing) Then
                If dtTemp.Rows.Count > 0 Then
                    strcity2 = G_objService.SB_MyTrim(dtTemp.Rows(0).Item("CityNameC"))
                    ' The same 市 cut applies; for example, a destination named 广州市 is searched in
                    ' MTSite as 广州.
                    myDestCity = strcity2.Split(New Char() {"市"c})(0)


                    sqlstr = "Select MTSite.SiteNo From MTSite Where SiteNameC='" & Replace(myDestCity, "'", "''") & "'"
                    dtTemp = G_objService.DB_ExecSelectSQLTable(sqlstr)

                    If (Not dtTemp Is Nothing) Then
                        If dtTemp.Rows.Count > 0 Then
                            oTrkCarBill.LocDestNo = G_objService.SB_MyTrim(dtTemp.Rows(0).Item("SiteNo"))
                        End If
                    End If
                End If
            End If
            '-----------------------------------------------------
            'LocDestNo


        End If

    End Sub


End Class
