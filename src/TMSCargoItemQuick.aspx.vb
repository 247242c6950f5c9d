Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Fennoza.AWTruckMain
Imports Tatium.AWWMSMain
Imports ADODB
Imports AWWebSvrCtl
Imports AWSysBase
Imports System.Web.UI
Imports System.Xml
Partial Class TMSCargoItemQuick
    Inherits SysPageBase
    Public oInPreMain As New WMSInPreMain
    Dim oInMain As New WMSInMain
    Public lOrderBillID As Integer
    ''' <summary>
    ''' These fields are set again on each request, because ASP.NET makes a new page instance for
    ''' every request. Page_Load fills them only on the first load, and DoSave reloads them from the
    ''' query string before it uses them.
    ''' </summary>
    Dim lTrkCargoItemID As Integer = 0
    Dim lCargoItemWT As Decimal = 0
    Dim lCargoItemVol As Decimal = 0
    Dim lCargoItemQty As Decimal = 0
    ''' <summary>
    ''' Holds the cargo item being split. Its weight, volume and quantity become the totals the grid
    ''' must match. DoSave copies its descriptive fields onto each newly added row.
    ''' </summary>
    Dim oTrkCargoItem As New TrkCargoItem
    ''' <summary>
    ''' On the first load it reads the order and item IDs from the query string, loads the item and
    ''' fills the grid filtered to that item. On every request it attaches client-side keyup
    ''' handlers to the quantity, weight and volume columns.
    ''' </summary>
    Private Sub Page_Load(sender As Object, e As EventArgs) Handles MyBase.Load, Me.Load

        ' The business objects need the service before LoadFromDB or SaveToDB is called on them,
        ' so it is set here before any other use.
        oInMain.SetService(G_objService)
        oInPreMain.SetService(G_objService)
        oTrkCargoItem.SetService(G_objService)

        Dim xSql As String = ""
        If Not IsPostBack Then
            lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
            lTrkCargoItemID = G_objService.SB_MyVal(Request("TrkCargoItemID"))
            If lOrderBillID > 0 Then
                ' IsRunning is switched off only when the item loads. If it fails to load, the
                ' grid is still filled below.
                If oTrkCargoItem.LoadFromDB(lTrkCargoItemID) Then
                    ViewState("TrkCargoItemID") = lTrkCargoItemID
                    lCargoItemWT = oTrkCargoItem.CargoItemWT
                    lCargoItemVol = oTrkCargoItem.CargoItemVol
                    lCargoItemQty = oTrkCargoItem.CargoItemQty
                    '重要设置，设置无多余行不可用
                    CtlGridEdit1.IsRunning = False
                End If
                ' This runs whether or not the load succeeded. If no TrkCargoItemID was passed,
                ' the value is 0 and the filter becomes "TrkCargoItemID=0".
                CtlGridEdit1.MakingData(" And TrkCargoItem.TrkCargoItemID=" & lTrkCargoItemID)

            End If
        End If

        '绑定属性
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Add("title", G_objService.DB_GetFieldCaption(7004009))
        '货物编号
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TrkCargoNo")) = "MTMaterialNo',0,'%ROW%"

        '件数
        Dim ssdd As String = "onkeyup|OnGridTotalQty(this," & CtlGridEdit1.CvtColNameToIdx("CargoItemQty") & ")"
        ' The grid reads the script as "event|handler". The column's own index is built into the
        ' call. For example, if CargoItemQty is column 3, the attribute is
        ' "onkeyup|OnGridTotalQty(this,3)".
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemQty")) = ssdd

        '重量
        Dim vv As String = "onkeyup|OnGridTotalWT(this," & CtlGridEdit1.CvtColNameToIdx("CargoItemWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemWT")) = vv

        '体积
        Dim aa As String = "onkeyup|OnGridTotalVol(this," & CtlGridEdit1.CvtColNameToIdx("CargoItemVol") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemVol")) = aa

        PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' Reloads the original item, collects the grid rows and requires their totals to equal the
    ''' original exactly. If they differ, it shows an alert, returns False and saves nothing.
    ''' Otherwise it saves every row and returns True.
    ''' </summary>
    Private Function DoSave() As Boolean

        ' This local variable hides the page field, so only the value from the query string is
        ' used here.
        Dim lOrderBillID As Integer = G_objService.SB_MyVal(Request("OrderBillID"))
        lTrkCargoItemID = G_objService.SB_MyVal(Request("TrkCargoItemID"))
        If oTrkCargoItem.LoadFromDB(lTrkCargoItemID) Then
            lCargoItemWT = oTrkCargoItem.CargoItemWT
            lCargoItemVol = oTrkCargoItem.CargoItemVol
            lCargoItemQty = oTrkCargoItem.CargoItemQty
        End If
        Dim objRS As ADODB.Recordset
        Dim xSql As String = ""

        If lOrderBillID > 0 Then
            '运单订单货物数量信息检测
            Dim aryEditGrid As New ArrayList
            SaveEditGrid(aryEditGrid)
            Dim SumQty As Decimal = 0
            Dim SumWT As Decimal = 0
            Dim SumVol As Decimal = 0
            Dim i As Integer
            For i = 0 To aryEditGrid.Count - 1
                Dim oDtl As TrkCargoItem
                oDtl = New TrkCargoItem
                oDtl = aryEditGrid(i)
                SumQty += oDtl.CargoItemQty
                SumWT += oDtl.CargoItemWT
                SumVol += oDtl.CargoItemVol
            Next
            ' Decimal sums are compared exactly. For example, an original quantity of 10 split
            ' into rows of 6 and 4 gives 0 and passes, while rows of 6 and 5 give 1 and fail.
            If (SumQty - lCargoItemQty) = 0 Then
            Else
                xSql = "件数不可超出运单订单货物件数！"
            End If
            If (SumWT - lCargoItemWT) = 0 Then
            Else
                xSql = "重量不可超出运单订单货物重量！"
            End If
            If (SumVol - lCargoItemVol) = 0 Then
            Else
                xSql = "体积不可超出运单订单货物体积！"
            End If
            ' Each failed check overwrites xSql. If several fail, only the last message is shown,
            ' with volume taking precedence over weight and weight over quantity.
            If xSql.Length > 0 Then
                Response.Write("<Script>alert('" & xSql & "')</Script>")
                Return False
            End If

            For i = 0 To aryEditGrid.Count - 1
                Dim oDtl As TrkCargoItem
                oDtl = New TrkCargoItem
                oDtl = aryEditGrid(i)
                ' Only new rows receive the order ID, the maker details and the original item's
                ' attributes. A row loaded from the database keeps its stored values, apart from
                ' the grid columns that SaveEditGrid overwrote.
                If oDtl.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SOS_NEW Then
                    oDtl.OrderBillID = lOrderBillID
                    oDtl.MakingDate = Now
                    oDtl.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oDtl.CargoItemType = oTrkCargoItem.CargoItemType
                    oDtl.TrkCargoName = oTrkCargoItem.TrkCargoName
                    oDtl.CargoItemRow = oTrkCargoItem.CargoItemRow
                    oDtl.CargoItemPerVol = oTrkCargoItem.CargoItemPerVol
                    oDtl.CargoItemPkgQty = oTrkCargoItem.CargoItemPkgQty
                    oDtl.CargoItemPackage = oTrkCargoItem.CargoItemPackage
                    oDtl.CargoItemPerWT = oTrkCargoItem.CargoItemPerWT
                    oDtl.CargoItemLen = oTrkCargoItem.CargoItemLen
                    oDtl.CargoItemWid = oTrkCargoItem.CargoItemWid
                    oDtl.CargoItemHei = oTrkCargoItem.CargoItemHei
                    oDtl.CargoItemNote = oTrkCargoItem.CargoItemNote
                    oDtl.CargoItemStyleNo = oTrkCargoItem.CargoItemStyleNo
                    oDtl.CargoItemCodeNo = oTrkCargoItem.CargoItemCodeNo
                    oDtl.CargoItemPri = oTrkCargoItem.CargoItemPri
                    oDtl.CargoItemAmount = oTrkCargoItem.CargoItemAmount
                    oDtl.DangerousLevel = oTrkCargoItem.DangerousLevel
                    oDtl.PageNumber = oTrkCargoItem.PageNumber
                    oDtl.UnNo = oTrkCargoItem.UnNo
                    oDtl.CargoItemPlanQty = oTrkCargoItem.CargoItemPlanQty
                    oDtl.MaterialNumbers = oTrkCargoItem.MaterialNumbers

                End If
                ' Every row is saved, whether it is new or was loaded. ClearData(False) is then
                ' called on the object after its save.
                oDtl.SaveToDB()
                oDtl.ClearData(False)
            Next
            Return True


        End If
    End Function

    ''' <summary>
    ''' Parses the grid's FormXML and turns each "row" element into a TrkCargoItem, which it appends
    ''' to oArr. Cell values are child elements named by column index, read through
    ''' SubGetXMLValueByIdx.
    ''' </summary>
    Private Sub SaveEditGrid(oArr As ArrayList)
        Dim lRow As Integer
        Dim lCol As Integer = -1
        Dim oDtl As New TrkCargoItem
        Dim lCnt As Integer

        Dim oDom As New System.Xml.XmlDocument
        oDom.LoadXml(CtlGridEdit1.FormXML)

        Dim oRoot As System.Xml.XmlElement
        oRoot = oDom.DocumentElement
        Dim oNodes As System.Xml.XmlNodeList
        oNodes = oRoot.SelectNodes("row")
        For lRow = 0 To oNodes.Count - 1
            Dim oRow As System.Xml.XmlNode
            oRow = oNodes.Item(lRow)
            oDtl = New TrkCargoItem
            oDtl.SetService(G_objService)

            ' Only the first row can be tied to an existing record. Column 0 must hold an ID equal
            ' to the item being split. Any other row, or a first row whose ID does not match,
            ' stays as a fresh object that is not loaded.
            If lRow = 0 Then
                Dim lOldID As Integer = G_objService.SB_MyVal(SubGetXMLValueByIdx(oRow, 0))
                If lOldID > 0 AndAlso lOldID = lTrkCargoItemID Then
                    oDtl.LoadFromDB(lOldID)
                End If


            Else

            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("TrkCargoNo")
            ' A column is read only when the grid defines it, meaning its index is 0 or more. If
            ' the grid lacks the column, the property keeps its default value or its loaded value.
            If lCol >= 0 Then
                ' The cargo number goes through SB_GetNo. The numeric columns below go through
                ' SB_MyVal and the text columns through SB_MyTrim.
                oDtl.TrkCargoNo = G_objService.SB_GetNo(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("CargoItemWT")
            If CtlGridEdit1.CvtColNameToIdx("CargoItemWT") >= 0 Then
                oDtl.CargoItemWT = G_objService.SB_MyVal(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("CargoItemVol")
            If CtlGridEdit1.CvtColNameToIdx("CargoItemVol") >= 0 Then
                oDtl.CargoItemVol = G_objService.SB_MyVal(SubGetXMLValueByIdx(oRow, lCol))
            End If


            lCol = CtlGridEdit1.CvtColNameToIdx("CargoItemQty")
            If CtlGridEdit1.CvtColNameToIdx("CargoItemQty") >= 0 Then
                oDtl.CargoItemQty = G_objService.SB_MyVal(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("ItemShipper")
            If CtlGridEdit1.CvtColNameToIdx("ItemShipper") >= 0 Then
                oDtl.ItemShipper = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("ItemActShipperName")
            If CtlGridEdit1.CvtColNameToIdx("ItemActShipperName") >= 0 Then
                oDtl.ItemActShipperName = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If


            lCol = CtlGridEdit1.CvtColNameToIdx("ItemShipperTel")
            If CtlGridEdit1.CvtColNameToIdx("ItemShipperTel") >= 0 Then
                oDtl.ItemShipperTel = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("Consignee")
            If CtlGridEdit1.CvtColNameToIdx("Consignee") >= 0 Then
                oDtl.Consignee = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("ActConsignee")
            If CtlGridEdit1.CvtColNameToIdx("ActConsignee") >= 0 Then
                oDtl.ActConsignee = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If

            lCol = CtlGridEdit1.CvtColNameToIdx("ConsigneeTel")
            If CtlGridEdit1.CvtColNameToIdx("ConsigneeTel") >= 0 Then
                oDtl.ConsigneeTel = G_objService.SB_MyTrim(SubGetXMLValueByIdx(oRow, lCol))
            End If
            oArr.Add(oDtl)
        Next
    End Sub

    ''' <summary>
    ''' Returns the inner text of the child element "c_" plus the index. For example, lCol 2 reads
    ''' the element "c_2". If that element is missing, it returns an empty string, so callers always
    ''' receive a string to convert.
    ''' </summary>
    Function SubGetXMLValueByIdx(oNode As System.Xml.XmlNode, lCol As Integer) As String
        Dim oValueNodes As System.Xml.XmlNode
        oValueNodes = oNode.SelectSingleNode("c_" & lCol)
        If Not oValueNodes Is Nothing Then
            SubGetXMLValueByIdx = oValueNodes.InnerText
        Else
            SubGetXMLValueByIdx = ""
        End If
    End Function
    Private Sub PrvCheck()


    End Sub
End Class
