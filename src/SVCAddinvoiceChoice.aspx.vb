' Looks up, for one service invoice, the invoices the external platform holds for that invoice's
' supplier, and lists them. On a postback, Page_Load loads the invoice named by InvoiceID, then
' its account object, and passes that object's FinCode to GetInvoceList. GetInvoceList sends an
' InvoiceSearch call, and GetAnalysisJson turns the reply's data array into a seven-column table
' that is bound to the list. The first request shows the list stopped and makes no call.
Imports Tatium.AWFinMain
Imports Tatium.AWWMSMain
Imports Tatium.SysInterface
Imports AWWebSvrCtl

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Public Class SVCAddinvoiceChoice
    Inherits SysPageBase


    ''' <summary>
    ''' All three service objects get G_objService at the start of every Page_Load, before any is
    ''' loaded.
    ''' </summary>
    Public oInvodtl As New SvcInvoiceDtl
    Public oInvo As New SvcInvoice
    Public omt As New AWSvcMain.MTObject
    Private strCaption As String
    Private strAttSQL As String = ""
    ''' <summary>
    ''' Read through Val, so a missing or non-numeric InvoiceID gives 0, which a postback reports as
    ''' an invalid invoice.
    ''' </summary>
    Public linvoID As Integer
    Public lOK As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oInvodtl.SetService(G_objService)
        oInvo.SetService(G_objService)
        omt.SetService(G_objService)
        linvoID = Val(Request("InvoiceID"))


        CtlListViewMy1.DoNewUpdate = 936
        CtlListViewMy1.AddBtn("添加发票", "添加发票", "DoAddinv()")

        ' Seven captions, in the same order as the seven columns GetAnalysisJson builds.
        strCaption = "发票代码[1300/0],发票号码[1030/0],开票日期[1300/0],不含税金额[1500/1],含税金额[1500/1],税价合计[1500/1],发票备注[3500/0]"

        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then strAttSQL &= CtlQuery1.GetQrySQL
            Dim dt As New DataTable
            If linvoID > 0 Then
                Call oInvo.LoadFromDB(linvoID)
                ' If the account object does not load, no lookup is made, dt stays empty and the
                ' list is shown stopped.
                If omt.LoadFromDB(oInvo.AccountObjectNo) Then
                    ' Each alert path leaves by Exit Sub, so CaptionString is not set on those
                    ' requests.
                    If Trim(omt.FinCode) = "" Then Response.Write("<script>alert('该发票抬头供应商无MDM编码！');</script>") : Exit Sub
                    If GetInvoceList(omt.FinCode, Trim(strAttSQL), dt) = False Then Response.Write("<script>alert('接口调用失败，请联系管理员！');</script>") : Exit Sub
                End If
            Else
                Response.Write("<script>alert('该发票单为无效发票，请检查！');</script>") : Exit Sub
            End If
            If dt.Rows.Count > 0 Then
                CtlListViewMy1.SetData(dt)
            Else
                CtlListViewMy1.Running = False
            End If
        End If

        CtlListViewMy1.CaptionString = strCaption
    End Sub

    Protected Function GetInvoceList(ByVal MDMcode As String, _
                                     ByVal Invoselect As String, _
                                     ByRef data As DataTable) As Boolean
        Dim objInt As New EDIInterface

        objInt.SetService(G_objService)
        Dim sndData As New EDIReceive
        Dim rtnData As New EDIResult
        ' The body holds only the supplier code, e.g. FinCode A1 gives {"mdmCode":"A1"}; the
        ' client number comes from parameter 101.
        sndData.KeyID = 5000
        sndData.Method = "InvoiceSearch"
        sndData.ClientNo = G_objService.LG_GetParaStr(101)
        sndData.DataContent = JsonConvert.SerializeObject(New With {.mdmCode = MDMcode})
        If objInt.EDIExecMethod(sndData, rtnData) = False Then
        End If
        ' The platform's answer is read into the list (GetAnalysisJson); a failed call lists nothing.
        Return rtnData.OK AndAlso GetAnalysisJson(rtnData.Data, data, "")
    End Function
    '解析Json
    Protected Function GetAnalysisJson(ByVal strEDI As String, ByRef data As DataTable, ByRef ErrorMessage As String) As Boolean
        Try
            Dim code As String = ""
            ' A root that is not a JSON object fails the conversion to JObject and lands in the
            ' Catch, which returns False.
            Dim Json As JObject = JsonConvert.DeserializeObject(strEDI)
            If Json Is Nothing Then
                ErrorMessage = "解析Json错误！"
                Return False
            End If
            ' A reply without a success field counts as success; a present one is converted from
            ' its text, so True or False parse and other text throws into the Catch.
            Dim success As Boolean = True
            Dim bl As New AWFMSMain.SvcCBWholeBill
            Dim invodata As New DataTable
            ' The columns are untyped, so numeric fields hold the text of Val's result, e.g.
            ' "12.50" gives 12.5 and "abc" gives 0.
            invodata.Columns.Add("invoiceCode")
            invodata.Columns.Add("invoiceNumber")
            invodata.Columns.Add("printDate")
            invodata.Columns.Add("amount")
            invodata.Columns.Add("tax")
            invodata.Columns.Add("totalAmount")
            invodata.Columns.Add("remark")
            Dim token As JToken = Json(SubMakeInKeyWord("success")) 'success
            If Not token Is Nothing Then
                success = token.ToString
            End If
            If success = True Then
            Else
                ' GetInvoceList passes a literal for ErrorMessage, so this text never reaches the
                ' page.
                token = Json(SubMakeInKeyWord("message")) 'message
                If Not token Is Nothing Then
                    ErrorMessage = token.ToString
                    Return False
                Else
                    ErrorMessage = "接口调用失败"
                    Return False
                End If
            End If

            Dim bllist As New ArrayList

            Dim wmsitm As New WMSInPreItem
            wmsitm.SetService(G_objService)

            ' A missing data field still returns True with an empty table, and each element that
            ' is not an object throws.
            Dim ListJson As JArray = Json(SubMakeInKeyWord("data"))
            If Not ListJson Is Nothing Then
                For j As Integer = 0 To ListJson.Count - 1
                    Dim datarowitm As DataRow = invodata.NewRow
                    Dim JsonSubitm As JObject = ListJson(j)
                    ' A field missing from an element leaves its cell DBNull instead of failing
                    ' the row.
                    token = JsonSubitm(SubMakeInKeyWord("invoiceCode"))
                    If Not token Is Nothing Then
                        datarowitm(0) = token.ToString
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("invoiceNumber"))
                    If Not token Is Nothing Then
                        datarowitm(1) = token.ToString
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("printDate"))
                    If Not token Is Nothing Then
                        datarowitm(2) = token.ToString
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("amount"))
                    If Not token Is Nothing Then
                        datarowitm(3) = Val(token.ToString)
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("tax"))
                    If Not token Is Nothing Then
                        datarowitm(4) = Val(token.ToString)
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("totalAmount"))
                    If Not token Is Nothing Then
                        datarowitm(5) = Val(token.ToString)
                    End If
                    token = JsonSubitm(SubMakeInKeyWord("remark"))
                    If Not token Is Nothing Then
                        datarowitm(6) = token.ToString
                    End If
                    invodata.Rows.Add(datarowitm)

                Next
            End If
            ' data is replaced only after the whole array is read, so on any failure the caller's
            ' table is unchanged.
            data = invodata
        Catch ex As Exception
            ErrorMessage = "解析JSON内容错误!" & ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns the key unchanged, so lookups use the JSON names exactly as written, and JObject
    ''' matches them case-sensitively.
    ''' </summary>
    Public Function SubMakeInKeyWord(ByVal strKey As String) As String
        Return strKey
    End Function

End Class
