' Stands in for the e-invoice issuing service (a SOAP 1.1 web service, operation eiInterface) that
' src/ZSINVO's client calls; the setting ObneNia_ZSINVO_SajtIssueInvoiceService points it here
' (127.0.0.1). It reads the invoice the request carries (in0: <Invoice> with BuyerName and Items/Item/Amount),
' keeps it (in a folder, when given), and answers JSON: returnCode 0000 with the next invoice number and the
' total of the items, or 9999 with the reason when there is no buyer or nothing to invoice. Nothing leaves the machine.
Imports System.Net
Imports System.IO
Imports System.Xml.Linq

Namespace Global.ObneNiaStubs
    Public Class EInvoiceService
        Inherits HttpStub
        Private Const SERVICE_NS As String = "http://service.sl.shdzfp.sajt"
        ''' <summary>The invoices (in0) received, in order.</summary>
        Public ReadOnly Property Invoices As New List(Of String)

        Public Sub New(Optional ByVal lPort As Integer = 8094, Optional ByVal strDir As String = "")
            MyBase.New(lPort, strDir)
        End Sub

        Protected Overrides Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String
            Dim strAns As String
            Try
                Dim oEnv As XDocument = XDocument.Parse(strBody)
                Dim oIn As XElement = oEnv.Descendants(XName.Get("in0", SERVICE_NS)).FirstOrDefault()
                If oIn Is Nothing Then oIn = oEnv.Descendants("in0").First()
                strAns = Issue(oIn.Value)
            Catch ex As Exception
                strAns = Answer("9999", "bad request: " & ex.Message, "", "", 0)
            End Try
            Dim oBody As New XElement(XName.Get("eiInterfaceResponse", SERVICE_NS), New XElement(XName.Get("return", SERVICE_NS), strAns))
            strType = "text/xml; charset=utf-8"
            Return "<?xml version=""1.0"" encoding=""utf-8""?><soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/""><soapenv:Body>" &
                oBody.ToString(SaveOptions.DisableFormatting) & "</soapenv:Body></soapenv:Envelope>"
        End Function

        ''' <summary>Keeps the invoice and answers it.</summary>
        Private Function Issue(ByVal strInvoice As String) As String
            Dim oInvo As XElement = XElement.Parse(strInvoice)
            Dim lCount As Integer
            SyncLock Invoices
                Invoices.Add(strInvoice)
                lCount = Invoices.Count
                If m_strDir.Length > 0 Then
                    Keep(lCount & ".xml", strInvoice)
                    lCount = Directory.GetFiles(m_strDir).Length
                End If
            End SyncLock
            Dim strBuyer As String = CStr(oInvo.Element("BuyerName")) & ""
            Dim dTotal As Decimal = 0
            For Each oItem As XElement In oInvo.Descendants("Item")
                dTotal += Decimal.Parse(CStr(oItem.Element("Amount")), Globalization.CultureInfo.InvariantCulture)
            Next
            If strBuyer.Trim() = "" Then Return Answer("9999", "购方名称为空", CStr(oInvo.Element("InvoiceID")), "", 0)
            If dTotal <= 0 Then Return Answer("9999", "开票金额必须大于零", CStr(oInvo.Element("InvoiceID")), "", 0)
            Return Answer("0000", "开票成功", CStr(oInvo.Element("InvoiceID")), lCount.ToString("00000000"), dTotal)
        End Function

        Private Shared Function Answer(ByVal strCode As String, ByVal strMsg As String, ByVal strInvoiceID As String, ByVal strNo As String, ByVal dTotal As Decimal) As String
            Return Text.Json.JsonSerializer.Serialize(New Dictionary(Of String, Object) From {
                {"returnCode", strCode}, {"returnMessage", strMsg}, {"invoiceID", strInvoiceID & ""}, {"invoiceNo", strNo},
                {"totalAmount", dTotal}, {"issueDate", If(strNo = "", "", Now.ToString("yyyy-MM-dd HH:mm:ss"))}},
                New Text.Json.JsonSerializerOptions With {.Encoder = Text.Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping})
        End Function
    End Class
End Namespace
