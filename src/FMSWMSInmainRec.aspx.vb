' An ASP.NET page for creating and editing a warehouse inbound record: a header held in oInMain
' plus item rows in an editable grid. Page_Load either loads the header by m_lKeyID or fills
' defaults for a new one, binds the grid to the stored items, and, when SelType=1, prefills grid
' rows from a master bill lookup. The Select button reloads the page with SelType=1 and the typed
' code, which triggers that lookup. On save, DoSave copies controls into oInMain and saves it,
' then SaveEditGrid walks the grid's posted XML and saves each item through the shared oInItem,
' then reloads the page with MainKey set to the saved ID.
Imports System.Xml

Public Class FMSWMSInmainRec
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtInMainFlowNo As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtOBLCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSel As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtWareHouseNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctAirSeaType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctImExType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctFCLLCLFalg As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctInMainType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtManifestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtInMainDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmTotalQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTotalWt As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTotalVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtMark As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtATADate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtSuckerDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtInMainNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlGridEdit1 As AWWebSvrCtl.CustomControls.CtlEditGrid
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' oInMain carries the header through load, save and display. oInItem is one object reused for
    ''' every grid row, so each row must reload or clear it before its fields are assigned.
    ''' </summary>
    Public oInMain As New Tatium.AWWMSMain.WMSInMain
    Public oInItem As New Tatium.AWWMSMain.WMSInItem
    ''' <summary>
    ''' lHBLID is first read from the query string, but SaveEditGrid overwrites it with the bill ID
    ''' resolved from each row's HBillCode. lSelType = 1 makes Page_Load run DoSelect.
    ''' </summary>
    Public lHBLID As Integer
    Public lSelType As Integer

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lHBLID = G_objService.SB_MyVal(Request("HBLID"))
        lSelType = G_objService.SB_MyVal(Request("SelType"))
        oInMain.SetService(G_objService)

        ' Header values are set only on the first request. On postback the controls keep their
        ' posted values, which SaveToObj reads.
        If Page.IsPostBack = False Then
            If m_lKeyID > 0 Then
                If oInMain.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()

                    ' Once a record exists, the lookup button is hidden and the code box widened,
                    ' so the master bill lookup is only offered while creating.
                    txtOBLCode.Width = 220
                    BtnSel.Visible = False

                Else
                    m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
                    Response.Write(oInMain.ErrorMessage)
                End If
            Else
                ' Parameter 101 is the same value later used as the employee number in the
                ' user-group check and as the latest-change person in DoSave.
                oInMain.SetService(G_objService)
                oInMain.DepartmentNo = G_objService.LG_GetParaStr(100)
                oInMain.MakingDate = Now()
                oInMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInMain.InMainDate = Now()
                oInMain.ImExType = 1
                ShowFrObj()
            End If
        End If

        ' This runs on every request, including postbacks. For a new record m_lKeyID is 0, so the
        ' grid filter becomes InMainID=0.
        ShowData(m_lKeyID)
        ' DoSelect runs after ShowData, so its prefilled rows are added after the grid has been
        ' bound.
        If lSelType = 1 Then
            DoSelect()
        End If

        Dim rsSet As ADODB.Recordset
        Dim sSql As String
        '限制 - 用户组 入库专员
        m_lInputChkIdx = 5010  '设定权限点号

        ' Single quotes in the employee number are doubled so the value stays inside the SQL
        ' string literal.
        sSql = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        rsSet = G_objService.DB_ExecSelectSQL(sSql, False)
        ' Only the first returned group row is checked. An employee with several groups is locked
        ' only if group 38 comes back first.
        If rsSet.EOF = False Then
            If G_objService.SB_MyVal(rsSet("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnSel_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSel.ServerClick
        Dim strMblCode As String = txtOBLCode.Value
        ' The code is URI-escaped for the query string, and the whole URL is JavaScript-encoded
        ' for the script literal. MainKey keeps the current record, and Page_Load runs DoSelect on
        ' the resulting request.
        Response.Write("<script>window.location.href='" & System.Web.HttpUtility.JavaScriptStringEncode(Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & m_lKeyID & "&SelType=1&MBLCode=" & Uri.EscapeDataString(Trim(strMblCode))) & "';</script>")

    End Sub

    ''' <summary>
    ''' Existing records are reloaded from the database before the form values are applied, so
    ''' fields the form doesn't cover keep their stored values. The grid is saved only after the
    ''' header saves, because new items need the header's InMainID. If SaveToDB returns False,
    ''' neither the grid save nor the redirect happens.
    ''' </summary>
    Private Function DoSave() As Boolean
        oInMain.SetService(G_objService)

        If m_lKeyID > 0 Then
            If oInMain.LoadFromDB(m_lKeyID) = False Then
                m_strErrorMsg = oInMain.ErrorMessage
                DoSave = False
                Exit Function
            End If
            SaveToObj()
            ' These assignments come after SaveToObj, which copies LatestDate and LatestPersonNo
            ' from the controls. Setting them here makes the server time and current user take
            ' precedence.
            oInMain.LatestDate = Now()
            oInMain.LatestPersonNo = G_objService.LG_GetParaStr(101)
            If oInMain.SaveToDB = True Then
                SaveEditGrid(oInMain.InMainID)
                Response.Write("<script>window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oInMain.InMainID & "';</script>")
            End If
        Else
            SaveToObj()
            oInMain.WMSInnerType = 0
            ' SaveToObj has already copied txtInMainFlowNo, and this line replaces that value with
            ' a generated number.
            oInMain.InMainFlowNo = AWFMSMain.SvcComm.MakeInMainFlowNo(G_objService)
            If oInMain.SaveToDB = True Then
                SaveEditGrid(oInMain.InMainID)
                Response.Write("<script>window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oInMain.InMainID & "';</script>")
            End If
        End If

    End Function

    ''' <summary>
    ''' Each posted row is a "row" element whose cells are c_0, c_1 and so on. Column 0 holds the
    ''' item ID: a positive ID reloads that item with status 2, and anything else starts a new item
    ''' with status 0 tied to lInMainID. A field is copied only when the grid has a column of that
    ''' name (index &gt;= 0). Rows are saved only when their quantity is above zero.
    ''' </summary>
    Private Sub SaveEditGrid(ByVal lInMainID As Integer)
        Dim lIdx As Integer
        Dim lCol As Integer = -1
        Dim lKeyId As Integer

        ' lHBLID is reassigned only when the grid has an HBillCode column. Without that column,
        ' every row gets -1 as its HBillID.
        lHBLID = -1

        Dim lCntrIdNew As Integer = -1
        oInItem.SetService(G_objService)
        Dim oXmlDom As XmlDocument
        Dim oRoot As XmlElement
        Dim nlRows As XmlNodeList, nlRow As XmlNode
        Dim lMax As Integer
        oXmlDom = New XmlDocument
        oXmlDom.LoadXml(CtlGridEdit1.FormXML)
        oRoot = oXmlDom.DocumentElement
        nlRows = oRoot.SelectNodes("row") '表体
        lMax = nlRows.Count - 1
        For lIdx = 0 To lMax
            nlRow = nlRows.Item(lIdx)
            lKeyId = G_objService.SB_MyVal(SubGetXMLValueByIdx(nlRow, 0))
            If lKeyId > 0 Then
                oInItem.LoadFromDB(lKeyId)
                oInItem.ObjStatus = 2
                lCntrIdNew = oInItem.SetItemHBLID(oInItem.HBillCode)
            Else
                ' Clearing the shared object keeps the previous row's values from carrying into a
                ' new row.
                oInItem.ClearData(False)
                oInItem.ObjStatus = 0
                oInItem.InMainID = lInMainID
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("HBillCode")
            If CtlGridEdit1.CvtColNameToIdx("HBillCode") >= 0 Then
                oInItem.HBillCode = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
                lHBLID = oInItem.SetItemHBLID(G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol)))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("InItemCode")
            If CtlGridEdit1.CvtColNameToIdx("InItemCode") >= 0 Then
                oInItem.InItemCode = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("InItemQty")
            If CtlGridEdit1.CvtColNameToIdx("InItemQty") >= 0 Then
                oInItem.InItemQty = G_objService.SB_MyVal(SubGetXMLValueByIdx(nlRow, lCol))
            End If
            lCol = CtlGridEdit1.CvtColNameToIdx("InItemWt")
            If CtlGridEdit1.CvtColNameToIdx("InItemWt") >= 0 Then
                oInItem.InItemWt = G_objService.SB_MyVal(SubGetXMLValueByIdx(nlRow, lCol))
            End If
            lCol = CtlGridEdit1.CvtColNameToIdx("InItemVol")
            If CtlGridEdit1.CvtColNameToIdx("InItemVol") >= 0 Then
                oInItem.InItemVol = G_objService.SB_MyVal(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("WarehouseSize")
            If CtlGridEdit1.CvtColNameToIdx("WarehouseSize") >= 0 Then
                oInItem.WarehouseSize = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("PackageNo")
            If CtlGridEdit1.CvtColNameToIdx("PackageNo") >= 0 Then
                oInItem.PackageNo = G_objService.SB_GetNo(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("PackageNote")
            If CtlGridEdit1.CvtColNameToIdx("PackageNote") >= 0 Then
                oInItem.PackageNote = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("LocationNo")
            If CtlGridEdit1.CvtColNameToIdx("LocationNo") >= 0 Then
                oInItem.LocationNo = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("BadQtyCount")
            If CtlGridEdit1.CvtColNameToIdx("BadQtyCount") >= 0 Then
                oInItem.BadQtyCount = G_objService.SB_MyVal(SubGetXMLValueByIdx(nlRow, lCol))
            End If
            lCol = CtlGridEdit1.CvtColNameToIdx("BadQtyNote")
            If CtlGridEdit1.CvtColNameToIdx("BadQtyNote") >= 0 Then
                oInItem.BadQtyNote = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If
            lCol = CtlGridEdit1.CvtColNameToIdx("WHDescNote")
            If CtlGridEdit1.CvtColNameToIdx("WHDescNote") >= 0 Then
                oInItem.WHDescNote = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
            End If
            lCol = CtlGridEdit1.CvtColNameToIdx("SuckerDate")
            ' A blank date cell is skipped, so the item keeps its loaded or cleared date.
            If CtlGridEdit1.CvtColNameToIdx("SuckerDate") > 0 Then
                If G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol)) <> "" Then
                    oInItem.SuckerDate = G_objService.SB_MyTrim(SubGetXMLValueByIdx(nlRow, lCol))
                End If
            End If

            oInItem.HBillID = lHBLID

            ' Rows with zero or negative quantity are not saved. This includes existing items
            ' whose quantity was cleared; they keep their stored values.
            If oInItem.InItemQty > 0 Then
                If oInItem.SaveToDB = True Then

                    '写入后执行存储过程
                    G_objService.DB_ExecSelectSQLTable("exec [dbo].[AW_CaculateWMSType] " & oInItem.HBillID & "," & oInItem.InItemID, False)

                    '更新主单ID
                    oInItem.UpdateInfo(oInItem.HBillID, lInMainID)
                    ' If the edited code resolves to a different bill than the stored code,
                    ' UpdateInfo also runs for the old bill. For example, if the stored code gives
                    ' 12 and the edited code gives 15, UpdateInfo runs for 15 and then for 12.
                    If lHBLID <> lCntrIdNew And lCntrIdNew > 0 Then
                        oInItem.UpdateInfo(lCntrIdNew, lInMainID)

                    End If

                End If
            End If

        Next
    End Sub
    Private Sub ShowData(ByVal lInMainID As Integer)

        ' lInMainID is an integer, so the filter text is always a numeric comparison.
        CtlGridEdit1.MakingData(" And WMSInItem.InMainID=" & lInMainID)
    End Sub

    '根据列索引获取值
    Public Function SubGetXMLValueByIdx(ByVal oNode As System.Xml.XmlNode, ByVal lCol As Integer) As String
        Dim oTmpNode As XmlNode

        ' Cells are looked up by the name "c_" plus the column index, for example column 3 is c_3.
        ' A missing cell yields an empty string.
        oTmpNode = oNode.SelectSingleNode("c_" & lCol)
        If Not oTmpNode Is Nothing Then
            SubGetXMLValueByIdx = oTmpNode.InnerText
            Exit Function
        End If
        SubGetXMLValueByIdx = ""
    End Function
    '显示 前台
    Private Sub ShowFrObj()

        ' Total quantity, weight and volume are shown here, but SaveToObj doesn't copy them back,
        ' so on this page they are display-only.
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        txtOBLCode.Value = oInMain.OBLCode
        mtMakingPersonNo.Value = oInMain.MakingPersonNo
        dtMakingDate.Value = oInMain.MakingDate
        mtWareHouseNo.Value = oInMain.WareHouseNo
        mtLatestPersonNo.Value = oInMain.LatestPersonNo
        dtLatestDate.Value = oInMain.LatestDate
        ctAirSeaType.Value = oInMain.AirSeaType
        ctImExType.Value = oInMain.ImExType
        ctFCLLCLFalg.Value = oInMain.FCLLCLFalg
        ctInMainType.Value = oInMain.InMainType
        dtInMainDate.Value = oInMain.InMainDate
        nmTotalQty.Value = oInMain.TotalQty
        nmTotalWt.Value = oInMain.TotalWt
        nmTotalVol.Value = oInMain.TotalVol
        txtMark.Value = oInMain.Mark
        mtDepartmentNo.Value = oInMain.DepartmentNo
        txtInMainNote.Value = oInMain.InMainNote
        dtManifestDate.Value = oInMain.ManifestDate
        dtATADate.Value = oInMain.ATADate

    End Sub
    '保存 到 对象
    Private Sub SaveToObj()

        ' DoSave may later replace InMainFlowNo, LatestDate and LatestPersonNo after this copy.
        oInMain.InMainFlowNo = txtInMainFlowNo.Value
        oInMain.OBLCode = txtOBLCode.Value
        oInMain.MakingPersonNo = mtMakingPersonNo.Value
        oInMain.MakingDate = dtMakingDate.Value
        oInMain.WareHouseNo = mtWareHouseNo.Value
        oInMain.LatestPersonNo = mtLatestPersonNo.Value
        oInMain.LatestDate = dtLatestDate.Value
        oInMain.AirSeaType = ctAirSeaType.Value
        oInMain.ImExType = ctImExType.Value
        oInMain.FCLLCLFalg = ctFCLLCLFalg.Value
        oInMain.InMainType = ctInMainType.Value
        oInMain.InMainDate = dtInMainDate.Value
        oInMain.Mark = txtMark.Value
        oInMain.DepartmentNo = mtDepartmentNo.Value
        oInMain.InMainNote = txtInMainNote.Value
        oInMain.ManifestDate = dtManifestDate.Value
        oInMain.ATADate = dtATADate.Value
    End Sub


    ''' <summary>
    ''' The lookup must match exactly one order bill, otherwise an alert is written and nothing
    ''' changes. The bill's house bills are then read, one blank grid row is appended per house
    ''' bill, and each row is filled with the quantities still left to enter. The header's code and
    ''' air/sea type are then taken from the order bill.
    ''' </summary>
    Private Sub DoSelect()
        Dim strMblCode As String = G_objService.SB_MyTrim(Request("MBLCode"))
        If strMblCode.Trim.Length = 0 Then
            Response.Write("<script>alert('主单编号不能为空！')</script>")
            Exit Sub
        End If
        Dim strSql As String
        ' The code is matched against the trimmed carrier code joined to the trimmed DR code. For
        ' example, carrier "ABC " and DR "123" match "ABC123".
        strSql = "Select SvcOrderBill.OrderBillID,RTrim(AirCarrierCode)+RTrim(DRCode) as MBLCode,DRCode,WearHouseNo,AirSeaType,ImExType from SvcOrderBill where deleteflag <>1 "
        strSql &= " And RTrim(AirCarrierCode)+RTrim(DRCode)='" & Replace(strMblCode, "'", "''") & "'"

        Dim tmpTable As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)

        If tmpTable Is Nothing OrElse tmpTable.Rows.Count = 0 Then
            Response.Write("<script>alert('未找到相关主单！')</script>")
            Exit Sub
        End If
        If tmpTable.Rows.Count > 1 Then
            Response.Write("<script>alert('查询出多个主单,不够明确！')</script>")
            Exit Sub
        End If

        strSql = "Select SvcHBill.MasterCode,SvcHBill.PreQty,SvcHBill.PreWT,SvcHBill.PreVol,"
        strSql &= " SvcOrderQuantity.PackageNo,SvcHBill.BLCode,"
        strSql &= " SubQty.QuantityCount as SubQtyCount,SubQty.WeightCount as SubWT,SubQty.VolumnCount as SubVol " '扣除已入数量
        strSql &= " from SvcHBill"
        ' Inner joins drop any house bill that lacks a matching quantity, sub-quantity or stock
        ' row.
        strSql &= " inner join SvcOrderQuantity on SvcOrderQuantity.OrderQuantityID = SvcHBill.OrderQuantityID"
        strSql &= " inner join SvcOrderQuantity as SubQty on SubQty.OrderQuantityID = SvcHBill.OrderSubQtyID"
        strSql &= " inner join SvcOrderStock on SvcOrderStock.OrderStockID = SvcHBill.OrderStockID"
        strSql &= " where svchbill.deleteflag <>1  and SvcHBill.OrderBillID= " & tmpTable.Rows(0).Item("OrderBillID").ToString

        Dim tmpTableHBL As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)

        If tmpTableHBL Is Nothing Then
            Response.Write("<script>alert('未找到相关分单信息！')</script>")
            Exit Sub
        End If

        CtlGridEdit1.IsRunning = True
        CtlGridEdit1.NewRowCount = tmpTableHBL.Rows.Count

        For i As Integer = 0 To tmpTableHBL.Rows.Count - 1
            ' -1 in column 0 marks the row as new, so SaveEditGrid creates an item instead of
            ' loading one. The 14 values must follow the grid's column count and order.
            CtlGridEdit1.FormData.Rows.Add(New Object() {-1, "", "", "1900-01-01", 0, 0, 0, "", "", "", "", 0, "", ""})
        Next

        ' FormData row i is filled from house bill i, so the two tables pair by position.
        For i As Integer = 0 To CtlGridEdit1.FormData.Rows.Count - 1
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("HBillCode")) = tmpTableHBL.Rows(i).Item("MasterCode")
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("InItemCode")) = tmpTableHBL.Rows(i).Item("BLCode")
            ' The remaining amount is the pre-declared amount minus what has already been entered.
            ' For example, PreQty 100 with SubQtyCount 40 prefills 60, and the same applies to
            ' weight and volume.
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("InItemQty")) = tmpTableHBL.Rows(i).Item("PreQty") - tmpTableHBL.Rows(i).Item("SubQtyCount")
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("InItemWt")) = tmpTableHBL.Rows(i).Item("PreWT") - tmpTableHBL.Rows(i).Item("SubWT")
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("InItemVol")) = tmpTableHBL.Rows(i).Item("PreVol") - tmpTableHBL.Rows(i).Item("SubVol")
            CtlGridEdit1.FormData.Rows(i).Item(CtlGridEdit1.CvtColNameToIdx("PackageNo")) = tmpTableHBL.Rows(i).Item("PackageNo")
        Next

        ' Only the code and air/sea type come from the order bill. The import/export type is fixed
        ' to 1.
        txtOBLCode.Value = tmpTable.Rows(0).Item("MBLCode").ToString
        ctAirSeaType.Value = G_objService.SB_MyVal(tmpTable.Rows(0).Item("AirSeaType"))
        ctImExType.Value = 1 '进口

    End Sub
End Class
