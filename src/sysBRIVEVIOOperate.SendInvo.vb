Imports System.Xml
Imports AWSysBase

Partial Public Class sysBRIVEVIOOperate
    ''' <summary>
    ''' Issues invoice objPara(0) (SvcInvoice.InvoiceID) through the e-invoice service (ZSINVO): the request is the
    ''' invoice's XML (buyer, date, and one Item a fee line, its name turned into the invoice's by ConstDim); the
    ''' service answers JSON. On returnCode 0000 the invoice is marked issued (ServiceTransFlag 1) and keeps the
    ''' answer (SaveJosn), and the answer's invoiceNo goes back as InvoiceNo; else strErrMsg takes the answer's message.
    ''' </summary>
    Private Function SendInvoFun(ByVal oService As SysServer, ByVal objPara() As Object, ByVal objInfo() As Object, ByRef strErrMsg As String) As Boolean
        Dim oInvo As New Tatium.AWFinMain.SvcInvoice
        oInvo.SetService(oService)
        If Not oInvo.LoadFromDB(CLng(oService.SB_MyVal(objPara(0)))) Then
            strErrMsg = oInvo.ErrorMessage
            Return False
        End If

        Dim oXML As New XmlDocument
        Dim oRoot As XmlNode = oXML.AppendChild(oXML.CreateElement("Invoice"))
        XMLMakeItem(oXML, oRoot, "InvoiceID", oInvo.InvoiceID.ToString())
        XMLMakeItem(oXML, oRoot, "InvoiceCode", oInvo.InvoiceCode)
        XMLMakeItem(oXML, oRoot, "BuyerName", oInvo.ObjectName)
        XMLMakeItem(oXML, oRoot, "InvoiceDate", Format(oInvo.InvoiceDate, "yyyy-MM-dd"))
        Dim oItems As XmlNode = oXML.CreateElement("Items")
        oRoot.AppendChild(oItems)
        For Each oRow As DataRow In oService.DB_CmdTable("Select PrintFeeName, Unit, UnitPrice, FeeAmount From SvcInvoiceFee Where InvoiceID=? Order By InvoiceFeeID", oInvo.InvoiceID).Rows
            Dim oItem As XmlNode = oXML.CreateElement("Item")
            oItems.AppendChild(oItem)
            Dim strName As String = ConstDim(oService.SB_MyTrim(oRow("PrintFeeName")))
            XMLMakeItem(oXML, oItem, "ItemName", If(strName.Length > 0, strName, oService.SB_MyTrim(oRow("PrintFeeName"))))
            XMLMakeItem(oXML, oItem, "Quantity", oService.SB_MyVal(oRow("Unit")).ToString())
            XMLMakeItem(oXML, oItem, "UnitPrice", oService.SB_MyVal(oRow("UnitPrice")).ToString())
            XMLMakeItem(oXML, oItem, "Amount", oService.SB_MyVal(oRow("FeeAmount")).ToString())
        Next

        Dim strAns As String, oAns As Newtonsoft.Json.Linq.JObject
        Try
            strAns = New ZSINVO.SajtIssueInvoiceService().eiInterface(oXML.OuterXml)
            oAns = Newtonsoft.Json.Linq.JObject.Parse(strAns)
        Catch ex As Exception
            strErrMsg = ex.Message
            Return False
        End Try
        If oAns.Value(Of String)("returnCode") <> "0000" Then
            strErrMsg = oAns.Value(Of String)("returnMessage") & ""
            Return False
        End If
        oInvo.ServiceTransFlag = 1
        oInvo.SaveJosn = strAns
        If Not oInvo.SaveToDB() Then
            strErrMsg = oInvo.ErrorMessage
            Return False
        End If
        CType(objInfo(0), Tatium.SysScript.SysBaseAjax).AddRetPara("InvoiceNo", oAns.Value(Of String)("invoiceNo") & "")
        Return True
    End Function
End Class
