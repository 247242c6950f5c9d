' Stands in for the two partners the pages reach through EDI (Tatium.SysInterface.EDIInterface posts
' to the address of each EDI type, SysEDIOpMTType.MTSendURL, which the seed points at
' 127.0.0.1:8096/<method>): the tax platform (InvoiceSearch, baiwang.output.invoice.issue) and the
' transport partner that orders and delivery bills are pushed to (TMS.OrderBill, TMS.SetDeliverybill,
' TMS.DleDeliverybill, TMS.SignDeliverybill). Nothing leaves the machine. Each request (JSON: a record's
' table rows under the table names, as EDIInterface sends them) is kept in the folder it is given; the
' invoices the platform holds are the files of its subfolder invoices/ (those it issued, and any placed
' there: {"invoiceCode","invoiceNumber","printDate","amount","tax","totalAmount","remark",
' "sellerMdmCode","buyerMdmCode"}), the delivery bills the partner holds those of deliveries/.
' It answers {"success":true,"data":...}, or {"success":false,"message":...} when it refuses:
' - InvoiceSearch {"mdmCode"}: the invoices it holds whose seller or buyer has that code;
' - the issue: the invoice under its next number, with the total of its lines (a line's tax as the
'   pages count it: TaxAmount is 1000 times 1 + the rate); an invoice with no lines or no buyer is refused;
' - TMS.OrderBill: takes an order, answers its code; TMS.SetDeliverybill: takes a delivery bill and
'   answers its new code (deliveryCode); TMS.DleDeliverybill: withdraws the one it holds under the bill's
'   code (CarBillCode), refuses one it doesn't hold; TMS.SignDeliverybill {"StartDate","EndDate"}: the
'   deliveries it holds that it took in that range.
Imports System.Net
Imports System.IO
Imports System.Text.Json
Imports System.Text.Json.Nodes

Namespace Global.ObneNiaStubs
    Public Class EDIPartner
        Inherits HttpStub
        Private m_lCount As Integer
        Private Shared ReadOnly Options As New JsonSerializerOptions With {.Encoder = System.Text.Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping}

        Public Sub New(ByVal lPort As Integer, ByVal strDir As String)
            MyBase.New(lPort, strDir)
        End Sub

        Protected Overrides Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String
            Dim strMethod As String = oRequest.Url.AbsolutePath.Trim("/"c)
            m_lCount += 1
            Keep(m_lCount & "_" & strMethod & ".json", strBody)
            Try
                Return Answer(strMethod, JsonNode.Parse(strBody).AsObject()).ToJsonString(Options)
            Catch ex As Exception
                Return Refuse("请求格式错误：" & ex.Message).ToJsonString(Options)
            End Try
        End Function

        Private Function Answer(ByVal strMethod As String, ByVal oReq As JsonObject) As JsonObject
            Select Case strMethod
                Case "InvoiceSearch"
                    Dim strCode As String = Text(oReq, "mdmCode")
                    If strCode = "" Then Return Refuse("缺少MDM编码")
                    Return Done(New JsonArray(Held("invoices").Where(Function(o) Text(o, "sellerMdmCode") = strCode OrElse Text(o, "buyerMdmCode") = strCode).ToArray()))
                Case "baiwang.output.invoice.issue"
                    Dim oInvo As JsonNode = First(oReq, "SvcInvoice"), oBuyer As JsonNode = First(oReq, "MTObject"), oLines = TryCast(oReq("SvcInvoiceFee"), JsonArray)
                    If oInvo Is Nothing Then Return Refuse("发票不存在")
                    If oLines Is Nothing OrElse oLines.Count = 0 Then Return Refuse("发票没有明细")
                    If oBuyer Is Nothing Then Return Refuse("发票没有购方")
                    Dim dTotal, dAmount As Decimal
                    For Each oLine As JsonNode In oLines
                        Dim dFee As Decimal = Num(oLine, "feeamount"), dTax As Decimal = Num(oLine, "taxamount")
                        dTotal += dFee
                        dAmount += If(dTax > 0, Math.Round(dFee * 1000 / dTax, 2), dFee)
                    Next
                    Dim strNo As String = (Directory.GetFiles(Folder("invoices")).Length + 1).ToString("00000000")
                    Dim oIssued As New JsonObject From {{"invoiceCode", Text(oInvo, "invoicecode")}, {"invoiceNumber", strNo}, {"printDate", Today.ToString("yyyy-MM-dd")},
                        {"amount", dAmount}, {"tax", dTotal - dAmount}, {"totalAmount", dTotal}, {"remark", Text(oInvo, "invoicenote")},
                        {"sellerMdmCode", ""}, {"buyerMdmCode", Text(oBuyer, "fincode")}, {"buyerName", Text(oBuyer, "objectnamec")}}
                    File.WriteAllText(Path.Combine(Folder("invoices"), strNo & ".json"), oIssued.ToJsonString(Options))
                    Return Done(oIssued)
                Case "TMS.OrderBill"
                    Dim oOrder As JsonNode = First(oReq, "SvcOrderBill")
                    If oOrder Is Nothing Then Return Refuse("订单不存在")
                    Return Done(New JsonObject From {{"orderCode", Text(oOrder, "orderbillcode")}})
                Case "TMS.SetDeliverybill"
                    If First(oReq, "TrkCarBill") Is Nothing Then Return Refuse("送货单不存在")
                    Dim strCode As String = "DB" & (Directory.GetFiles(Folder("deliveries")).Length + 1).ToString("00000000")
                    oReq("deliveryCode") = strCode
                    oReq("takenDate") = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    File.WriteAllText(Path.Combine(Folder("deliveries"), strCode & ".json"), oReq.ToJsonString(Options))
                    Return Done(New JsonObject From {{"deliveryCode", strCode}})
                Case "TMS.DleDeliverybill"
                    Dim strCode As String = Text(First(oReq, "TrkCarBill"), "carbillcode")
                    Dim strFile As String = Path.Combine(Folder("deliveries"), strCode & ".json")
                    If strCode = "" OrElse Not File.Exists(strFile) Then Return Refuse("没有送货单" & strCode)
                    File.Move(strFile, strFile & ".withdrawn")
                    Return Done(New JsonObject From {{"deliveryCode", strCode}})
                Case "TMS.SignDeliverybill"
                    Dim dtFrom, dtTo As Date
                    If Not Date.TryParse(Text(oReq, "StartDate"), dtFrom) OrElse Not Date.TryParse(Text(oReq, "EndDate"), dtTo) Then Return Refuse("日期范围错误")
                    Return Done(New JsonArray(Held("deliveries").Where(Function(o) Date.Parse(Text(o, "takenDate")).Date >= dtFrom.Date AndAlso Date.Parse(Text(o, "takenDate")).Date <= dtTo.Date).ToArray()))
            End Select
            Return Refuse("没有方法" & strMethod)
        End Function

        ''' <summary>Subfolder strName of the folder (made when missing).</summary>
        Private Function Folder(ByVal strName As String) As String
            Return Directory.CreateDirectory(Path.Combine(m_strDir, strName)).FullName
        End Function

        ''' <summary>The records (*.json) of subfolder strName, in name order.</summary>
        Private Function Held(ByVal strName As String) As IEnumerable(Of JsonNode)
            Return Directory.GetFiles(Folder(strName), "*.json").OrderBy(Function(f) f).Select(Function(f) JsonNode.Parse(File.ReadAllText(f)))
        End Function

        ''' <summary>The first row of table strTable in a request; Nothing when it has none.</summary>
        Private Shared Function First(ByVal oReq As JsonObject, ByVal strTable As String) As JsonNode
            Dim oRows = TryCast(oReq(strTable), JsonArray)
            Return If(oRows Is Nothing OrElse oRows.Count = 0, Nothing, oRows(0))
        End Function

        Private Shared Function Text(ByVal oNode As JsonNode, ByVal strKey As String) As String
            Return If(oNode?(strKey)?.ToString(), "").Trim()
        End Function

        Private Shared Function Num(ByVal oNode As JsonNode, ByVal strKey As String) As Decimal
            Dim d As Decimal
            Decimal.TryParse(Text(oNode, strKey), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d)
            Return d
        End Function

        Private Shared Function Done(ByVal oData As JsonNode) As JsonObject
            Return New JsonObject From {{"success", True}, {"message", ""}, {"data", oData}}
        End Function

        Private Shared Function Refuse(ByVal strMessage As String) As JsonObject
            Return New JsonObject From {{"success", False}, {"message", strMessage}}
        End Function
    End Class
End Namespace
