Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports AWSysMonthGrp
Imports AWWebSvrCtl
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Tatium.AWTruckMain
Imports System.Data
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Partial Public Class TMSEDIAppointment
    Inherits AWWebSvrCtl.SysPageBase
    Public m_bTitle As Boolean = True
    ''' <summary>
    ''' Page_Load sets this whenever it stops early and leaves it Nothing when the list is filled,
    ''' so it is the only signal of which path was taken.
    ''' </summary>
    Public strErrorMessage As String
    ''' <summary>
    ''' The raw comma-separated id list from the TrkCarBillID query string, trimmed; it is spliced
    ''' into the SQL IN clause only after the format check below.
    ''' </summary>
    Public strMyTrkCarBillID As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Ctllistview2.DoNewUpdate = AWWebSvrCtl.clsSvrDataPage.RecActNew + AWWebSvrCtl.clsSvrDataPage.RecActShowUpdate

        Dim objMyEDIReserve As Tatium.AWTruckMain.EDIReserve = New Tatium.AWTruckMain.EDIReserve
        objMyEDIReserve.SetService(Me.G_objService)

        Dim strCaption As String = ""

        ' Each entry is a caption with a bracketed size. The nine entries line up in order with
        ' the nine columns SetOrdinal arranges (code, name, plant, period, three quantities, date,
        ' linkString), so adding, removing or reordering a column means changing both places.
        strCaption += "公司编码[1000/2],"
        strCaption += "公司名称[2500/2],"
        strCaption += "厂区[1800/2],"
        strCaption += "预约时段[1500/2],"
        strCaption += "剩余汽车数量[1200/2],"
        strCaption += "剩余集装箱数量[1600/2],"
        strCaption += "剩余铁路数量[1600/2],"
        strCaption += "预约时间[1200/2],"
        strCaption += "详细信息[3500/2]"

        Ctllistview2.CaptionString = strCaption
        strMyTrkCarBillID = Me.G_objService.SB_MyTrim(Request.QueryString("TrkCarBillID"))


        ' An empty or missing id stops the page before any query runs; the list view then gets no
        ' data and only strErrorMessage reports the problem.
        If strMyTrkCarBillID.Length <= 0 Then
            strErrorMessage = "运单ID出现错误。请重新刷新页面操作！"

            Exit Sub

        End If

        ' Accepts only digits separated by commas, with optional spaces around each comma, such as
        ' "12, 34"; "12;34" or "12," fail. This check is what keeps the value spliced into the IN
        ' clause below to plain numbers.
        If Not Regex.IsMatch(strMyTrkCarBillID, "^\d+(\s*,\s*\d+)*$") Then
            strErrorMessage = "运单ID出现错误。请重新刷新页面操作！"

            Exit Sub

        End If


        '   先查询所需数据
        ' ''校验存在运输编号为空的数据
        ' ''校验存在运单的运输类型不是1的数据
        ' ''校验存在送货单位不一致的数据
        ' ''校验是否车辆不一致
        Dim strMySQL As String = ""

        Dim objMyTable As DataTable = Nothing

        strMySQL = ""
        ' Gives one row per transport bill of each selected car bill, joined through order and
        ' order customer to the consignee object, so a single car bill can contribute several
        ' rows; every check below works on this table.
        strMySQL &= vbCrLf & "Select "
        strMySQL &= vbCrLf & "	MTObject.ObjectNameC"
        strMySQL &= vbCrLf & "	,TrkCarBill.ReserveFlag"


        strMySQL &= vbCrLf & "	,TrkCarBill.CarBillCode"
        strMySQL &= vbCrLf & "	,TrkCarBill.CarAirSeaType"
        strMySQL &= vbCrLf & "	,TrkCarBill.CarPreArrDate"
        strMySQL &= vbCrLf & "	,TrkCarBill.CarCode"
        strMySQL &= vbCrLf & "	,SvcOrderCustomer.CustomerNo"
        strMySQL &= vbCrLf & "	,SvcOrderCustomer.FixConsigneeNo"


        strMySQL &= vbCrLf & "From "
        strMySQL &= vbCrLf & "	TrkCarBill "
        strMySQL &= vbCrLf & "	Inner Join TrkTransBill On TrkCarBill.TrkCarBillID= TrkTransBill.TrkCarBillID"

        strMySQL &= vbCrLf & "	Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
        strMySQL &= vbCrLf & "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID  = SvcOrderCustomer.OrderCustomerID"
        strMySQL &= vbCrLf & "	Inner Join MTObject On SvcOrderCustomer.FixConsigneeNo = MTObject.ObjectNo"

        strMySQL &= vbCrLf & "Where "
        strMySQL &= vbCrLf & "	TrkCarBill.TrkCarBillID in (" & strMyTrkCarBillID & ")"

        objMyTable = Me.G_objService.DB_ExecSelectSQLTable(strMySQL, False)

        Me.G_objService.Sys_WriteDebug("debug", strMySQL)

        ' No rows means none of the ids matched, or the join chain found no match for any of them.
        If objMyTable.Rows.Count <= 0 Then
            strErrorMessage = "查询数据失败！！"
            Exit Sub
        End If

        '校验存在运输编号为空的数据
        Dim objMyDVR() As DataRow = objMyTable.Select(" CarBillCode =''")

        ' Each check below aborts the whole batch, so one offending row blocks booking for every
        ' selected bill; here any row whose CarBillCode is an empty string is rejected.
        If objMyDVR.Length > 0 Then
            strErrorMessage = "存在运输编号为空的数据，不可操作！"
            Exit Sub
        End If

        '校验存在运单的运输类型不是1的数据
        objMyDVR = objMyTable.Select(" CarAirSeaType <> 1")

        ' Every row must have CarAirSeaType equal to 1; the message treats any other value as a
        ' bill not yet pushed to the remote system.
        If objMyDVR.Length > 0 Then
            strErrorMessage = "存在运单未进行推送至SRM系统，不可操作！"
            Exit Sub
        End If

        '校验存在送货单位不一致的数据
        objMyDVR = objMyTable.Select(" ObjectNameC <>'" & Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("ObjectNameC")) & "'")

        ' Compares every row with the first row's consignee name, so all selected bills must share
        ' one consignee; that same name goes into the appointment request and the companyName
        ' column.
        If objMyDVR.Length > 0 Then
            strErrorMessage = "运单数据中存在不一致的送货单位，不可操作！"
            Exit Sub
        End If

        '校验是否车辆不一致
        objMyDVR = objMyTable.Select(" CarCode <>'" & Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("CarCode")) & "'")

        ' The same comparison for the plate number: all bills must share the first row's CarCode.
        If objMyDVR.Length > 0 Then
            strErrorMessage = "运单数据中存在不一致的车牌号，不可操作！"
            Exit Sub
        End If

        '''''''''
        ''    设置预约时间的默认范围
        ''     
        '''''''''
        If Not IsPostBack Then
            ' Defaults the date picker to today on the first request only; on postback the user's
            ' choice is kept and re-validated, since all checks above and below run on every load.
            dtCarActArrDate.Value = Date.Now.Date
        End If

        ''   提前期限
        ''  厂区
        Dim iFixConsigneeNo As Integer

        Dim iEDICustomerNo As Integer
        Dim iMatchTime As Integer


        iEDICustomerNo = CInt(Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("CustomerNo")))
        ' The booking window length in days, counting today, is 2 unless the consignee number is
        ' 1258 or 1260, which get 3.
        iMatchTime = 2

        iFixConsigneeNo = CInt(Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("FixConsigneeNo")))

        If iFixConsigneeNo = 1258 Or iFixConsigneeNo = 1260 Or iFixConsigneeNo = 1258 Then
            iMatchTime = 3
        End If

        Dim ObjMyDateB As Date = Date.Now.Date
        ' The latest allowed date is today plus (window - 1) days: with a window of 3 and today as
        ' day D, day D+2 passes and D+3 is rejected.
        Dim ObjMyDateE As Date = Date.Now.AddDays(iMatchTime - 1).Date

        If dtCarActArrDate.Value > ObjMyDateE Then
            strErrorMessage = "预约时间不能超过" & iMatchTime & "天"

            Exit Sub
        End If

        '''''''''
        ''    查询数据
        ''     
        '''''''''
        Dim strApiUrl As String = ""

        strApiUrl = "https://srmapi.supplier.example/srm/srmMstAppointmentPeriod/getDriverAvailableSrmMstAppointmentPeriodAll"
        ' A non-empty SRMAppointmentUrl app setting replaces the built-in endpoint.
        If ConfigurationManager.AppSettings("SRMAppointmentUrl") <> "" Then strApiUrl = ConfigurationManager.AppSettings("SRMAppointmentUrl")

        Dim strMyEDI As String = ""
        ' The body is built by string concatenation as {"companyName":"<consignee name>","date":
        ' "yyyy-MM-dd"}, with the name taken from the first row and the date from the picker.
        strMyEDI = "{" & """companyName"":""" & Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("ObjectNameC")) & """," & """date"": """ & dtCarActArrDate.Value.ToString("yyyy-MM-dd") & """}"

        Dim strMyMsg As String = ""

        ' SubHTTPData returns an empty string on any failure; MakeEDIJson then cannot parse it and
        ' returns Nothing with a message, which lands in strErrorMessage below.
        Dim strHTTPRes As String = SubHTTPData(strApiUrl, strMyEDI)

        Dim dt As DataTable = MakeEDIJson(strHTTPRes, strMyMsg, Me.G_objService.SB_MyTrim(objMyTable.Rows(0).Item("ObjectNameC")))

        ' Nothing means MakeEDIJson has already set strMyMsg; an empty table gets its own message
        ' instead.
        If dt Is Nothing Then
            strErrorMessage = strMyMsg
            Exit Sub
        Else

            If dt.Rows.Count <= 0 Then
                strErrorMessage = "未查询到可预约的时间！"

                Exit Sub
            Else
                ' Binds the sorted table and adds the booking button, which calls the client-side
                ' DoReserveCarBill() script.
                Ctllistview2.SetData(dt, False)
                Ctllistview2.AddBtn("BtnReserveCarBill", "车辆预约", "DoReserveCarBill()", True, 80, False)
            End If


        End If


    End Sub
    ''' <summary>
    ''' Posts strMyEDI as UTF-8 JSON to strURL and returns the whole response body as text. Any
    ''' exception is logged and turned into an empty string, including the WebException that
    ''' HttpWebRequest raises for a non-success status or a timeout.
    ''' </summary>
    Public Function SubHTTPData(strURL As String, ByVal strMyEDI As String) As String
        Try
            Dim oUri As Uri = New Uri(strURL)
            ' ServicePointManager settings are process-wide, so this assignment changes the
            ' allowed protocols for every later request in the application, not just this one.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
            Dim oMyHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(oUri), HttpWebRequest)
            oMyHttpWebRequest.Timeout = 60000  '60秒超时
            oMyHttpWebRequest.Method = "Post"
            oMyHttpWebRequest.ContentType = "application/json"


            Dim byteData As Byte() = System.Text.Encoding.UTF8.GetBytes(strMyEDI)
            ' ContentLength must equal the byte count, not the character count: a four-character
            ' Chinese company name is 12 bytes in UTF-8.
            oMyHttpWebRequest.ContentLength = byteData.Length
            Dim myData As System.IO.Stream = oMyHttpWebRequest.GetRequestStream()
            myData.Write(byteData, 0, byteData.Length)
            myData.Close()

            Dim bIsCheck As Boolean = True

            Dim ObjMyHttpWebRes As HttpWebResponse = CType(oMyHttpWebRequest.GetResponse, HttpWebResponse)

            Dim objMyStreamReader As New StreamReader(ObjMyHttpWebRes.GetResponseStream, System.Text.Encoding.GetEncoding("UTF-8"))
            Dim retString As String = objMyStreamReader.ReadToEnd()
            objMyStreamReader.Close()
            ObjMyHttpWebRes.Close()
            Return retString
        Catch ex As Exception
            Me.G_objService.Sys_WriteDebug("异常", ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Turns the service response into the grid's table. It reads code, then flattens each entry of
    ''' rows into one JSON object with fixed fields plus two fields per periodDtoList item. Json.NET
    ''' builds a DataTable from that array, and the type columns are dropped before the rest are
    ''' reordered and sorted. Failures return Nothing with the reason in strMyMsg.
    ''' </summary>
    Public Function MakeEDIJson(ByVal strEDI As String, ByRef strMyMsg As String, strMyCustomerName As String) As DataTable
        Dim dt As DataTable = Nothing

        Try
            ' An empty response deserializes to Nothing and is reported as a parse error; a
            ' top-level value that is not an object fails the CType cast and is caught below.
            Dim ObjMyJOBjectEDI As JObject = CType(JsonConvert.DeserializeObject(strEDI), JObject)

            If ObjMyJOBjectEDI Is Nothing Then
                strMyMsg = "解析Json错误！"
                Return dt
            End If

            Dim strCode As String = CStr(ObjMyJOBjectEDI.Item(SubMakeInKeyWord("code")))

            ' A code of 0 marks a service-side failure, and its info text becomes the message.
            If CDbl(strCode) = 0 Then
                Dim strInfo As String

                strInfo = CStr(ObjMyJOBjectEDI.Item((SubMakeInKeyWord("info"))))

                strMyMsg = strInfo

                Return Nothing
            End If


            ' The flattened array is written with a JsonTextWriter and read back as a DataTable,
            ' so the column names are the property names written here.
            Dim stringWriter As StringWriter = New StringWriter()
            Dim writer As New JsonTextWriter(stringWriter)

            Dim ObjMyJArray As Newtonsoft.Json.Linq.JArray = CType(ObjMyJOBjectEDI.Item("rows"), JArray)

            writer.WriteStartArray()
            ' If rows is missing, the writer emits an empty array; an empty rows array instead
            ' returns Nothing with the nothing-bookable message.
            If Not ObjMyJArray Is Nothing Then


                If ObjMyJArray.Count <= 0 Then
                    strMyMsg = "未查询到可预约的时间！"
                    Return Nothing
                End If

                For i As Integer = 0 To ObjMyJArray.Count - 1
                    Dim objJsonObject As Newtonsoft.Json.Linq.JObject = CType(ObjMyJArray(i), JObject)

                    writer.WriteStartObject()

                    ' A row without companyCode aborts the whole result, and that row's linkString
                    ' becomes the error text.
                    If Me.G_objService.SB_MyTrim(SubMakeInKeyWord(CStr(objJsonObject.Item("companyCode")))).Length <= 0 Then
                        strMyMsg = Me.G_objService.SB_MyTrim(SubMakeInKeyWord(CStr(objJsonObject.Item("linkString"))))
                        Return Nothing
                    End If

                    writer.WritePropertyName("companyCode")
                    writer.WriteValue(SubMakeInKeyWord(CStr(objJsonObject.Item("companyCode"))))


                    writer.WritePropertyName("companyName")
                    ' The company name comes from the caller's consignee name, not from the
                    ' response.
                    writer.WriteValue(strMyCustomerName)


                    writer.WritePropertyName("companyPlace")
                    writer.WriteValue(SubMakeInKeyWord(CStr(objJsonObject.Item("companyPlace"))))


                    writer.WritePropertyName("date")
                    writer.WriteValue(SubMakeInKeyWord(CStr(objJsonObject.Item("date"))))


                    Dim strMyPeriod As String = SubMakeInKeyWord(CStr(objJsonObject.Item("period")))

                    ' Reformats an eight-digit period in three inserts: "08001000" becomes
                    ' "08:001000", then "08:00-1000", then "08:00-10:00". The fixed positions
                    ' assume exactly four digits per time.
                    strMyPeriod = Mid(strMyPeriod, 1, 2) & ":" & Mid(strMyPeriod, 3)
                    strMyPeriod = Mid(strMyPeriod, 1, 5) & "-" & Mid(strMyPeriod, 6)
                    strMyPeriod = Mid(strMyPeriod, 1, 8) & ":" & Mid(strMyPeriod, 9)


                    writer.WritePropertyName("period")
                    writer.WriteValue(strMyPeriod)

                    writer.WritePropertyName("linkString")
                    writer.WriteValue(SubMakeInKeyWord(CStr(objJsonObject.Item("linkString"))))


                    '''  具体数量列表
                    Dim ObjMyJArrayPeriodDtoList As Newtonsoft.Json.Linq.JArray = CType(objJsonObject.Item("periodDtoList"), JArray)

                    ' Each periodDtoList item adds two properties named after its type value; for
                    ' example, type "car" gives "cartype" and "carquantity". RemoveColumns and
                    ' SetOrdinal need the columns for types car, cabinet and card, and a missing
                    ' periodDtoList throws and is caught below.
                    For j As Integer = 0 To ObjMyJArrayPeriodDtoList.Count - 1
                        Dim objJsonObjectPeriodDtoList As Newtonsoft.Json.Linq.JObject = CType(ObjMyJArrayPeriodDtoList(j), JObject)

                        writer.WritePropertyName(SubMakeInKeyWord(CStr(objJsonObjectPeriodDtoList.Item("type"))) & "type")
                        writer.WriteValue(CObj(objJsonObjectPeriodDtoList.Item("type")))

                        writer.WritePropertyName(SubMakeInKeyWord(CStr(objJsonObjectPeriodDtoList.Item("type"))) & "quantity")
                        writer.WriteValue(Me.G_objService.SB_MyVal((objJsonObjectPeriodDtoList.Item("quantity"))))   ''  预约数量

                    Next

                    writer.WriteEndObject()
                Next

            End If

            writer.WriteEndArray()
            writer.Flush()

            Dim jsonString = stringWriter.GetStringBuilder().ToString()
            dt = JsonConvert.DeserializeObject(Of DataTable)(jsonString)


        Catch ex As Exception
            ' dt is still Nothing here because only the last statement of the Try assigns it, so
            ' every exception path returns Nothing with the prefixed message.
            strMyMsg = "解析Josn异常。" & ex.Message
            Me.G_objService.Sys_WriteDebug("strErrorMessage", strMyMsg)
            Return dt
        End Try

        ' These two steps run outside the Try, so an error here reaches Page_Load directly instead
        ' of becoming a message.
        dt = RemoveColumns(dt)

        dt = SetOrdinal(dt)

        Return dt

    End Function

    ''' <summary>
    ''' DataColumnCollection.Remove throws ArgumentException when a name is absent, so all three
    ''' type columns must be present.
    ''' </summary>
    Function RemoveColumns(ObjMyDataTable As DataTable) As DataTable
        ObjMyDataTable.Columns.Remove("cartype")
        ObjMyDataTable.Columns.Remove("cabinettype")
        ObjMyDataTable.Columns.Remove("cardtype")

        Return ObjMyDataTable
    End Function

    Function SetOrdinal(ObjMyDataTable As DataTable) As DataTable
        ' Puts the columns in the same order as the captions built in Page_Load.
        ObjMyDataTable.Columns("companyCode").SetOrdinal(0)
        ObjMyDataTable.Columns("companyName").SetOrdinal(1)
        ObjMyDataTable.Columns("companyPlace").SetOrdinal(2)
        ObjMyDataTable.Columns("period").SetOrdinal(3)
        ObjMyDataTable.Columns("carquantity").SetOrdinal(4)
        ObjMyDataTable.Columns("cabinetquantity").SetOrdinal(5)
        ObjMyDataTable.Columns("cardquantity").SetOrdinal(6)
        ObjMyDataTable.Columns("date").SetOrdinal(7)
        ObjMyDataTable.Columns("linkString").SetOrdinal(8)

        Dim view As DataView = ObjMyDataTable.DefaultView
        ' Sorts by plant, then period; the zero-padded HH:MM-HH:MM text sorts in time order, and
        ' ToTable returns a new, sorted table.
        view.Sort = "companyPlace,period" 'sort your data 
        ObjMyDataTable = New DataTable
        ObjMyDataTable = view.ToTable 'Do your sort with your datatable

        Return ObjMyDataTable


    End Function
    ''' <summary>
    ''' Returns its argument unchanged, so every key and value wrapped in it is used exactly as
    ''' received.
    ''' </summary>
    Public Function SubMakeInKeyWord(ByVal strKey As String) As String

        Return strKey

    End Function

End Class
