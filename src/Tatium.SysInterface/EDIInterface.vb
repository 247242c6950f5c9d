Imports Tatium.AWSysPrevlige

Namespace Global.Tatium.SysInterface
    ''' <summary>Exchanges data with partner systems as the EDI operation types (SysEDIOpMTType) say.</summary>
    Public Class EDIInterface
        Private m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' Runs a recorded operation again with the data strHisData: posts it to the address of its
        ''' valid operation type (MTSendURL; the data as parameter MTSendParaData, else as the body,
        ''' after MTSendParaOther; MTEDIUid/MTEDIPwd as the login) and keeps data, answer and time.
        ''' </summary>
        Public Function EDIExecHis(ByVal lHisID As Integer, ByVal strHisData As String) As Boolean
            ErrorMessage = ""
            Dim oHis As New SysEDIOpHis
            oHis.SetService(m_objService)
            If Not oHis.LoadFromDB(lHisID) Then ErrorMessage = oHis.ErrorMessage : Return False
            Dim oTypes As DataTable = m_objService.DB_CmdTable("Select EDIOpMTTypeID From SysEDIOpMTType Where EDIOpTypeIdx=? And ValidFlag=1 Order By EDIOpMTTypeID", oHis.EDIOpTypeIdx)
            If oTypes.Rows.Count = 0 Then ErrorMessage = "EDI操作类型" & oHis.EDIOpTypeIdx & "不存在或无效" : Return False
            Dim oType As New SysEDIOpMTType
            oType.SetService(m_objService)
            If Not oType.LoadFromDB(CLng(oTypes.Rows(0)(0))) Then ErrorMessage = oType.ErrorMessage : Return False

            Dim strResult As String = ""
            If Not PostData(oType, strHisData, strResult) Then Return False
            oHis.HisData = strHisData & ""
            oHis.ResultData = strResult
            oHis.ExecDate = Now
            If Not oHis.SaveToDB() Then ErrorMessage = oHis.ErrorMessage : Return False
            Return True
        End Function

        ''' <summary>
        ''' Runs the EDI method oIn.Method as its valid operation type (SysEDIOpMTType.EDIOpMethod)
        ''' says: data received (MTInOutType 1) is kept; data to send (0) is posted to the type's
        ''' address (oIn.DataContent, else the record oIn.KeyID names: RecordData) and the partner's
        ''' answer comes back in oResult.Data, its refusal in oResult.ErrorMessage (Taken). A call of
        ''' a known type is kept in the history (SysEDIOpHis); every call is logged (SysEDIOpMain).
        ''' </summary>
        Public Function EDIExecMethod(ByVal oIn As EDIReceive, ByVal oResult As EDIResult) As Boolean
            ErrorMessage = ""
            oResult.OK = False
            Dim oType As New SysEDIOpMTType
            oType.SetService(m_objService)
            Dim oTypes As DataTable = m_objService.DB_CmdTable("Select EDIOpMTTypeID From SysEDIOpMTType Where Lower(EDIOpMethod)=Lower(?) And ValidFlag=1 Order By EDIOpMTTypeID", oIn.Method & "")
            Dim bFound As Boolean = oTypes.Rows.Count > 0 AndAlso oType.LoadFromDB(CLng(oTypes.Rows(0)(0)))
            If Not bFound Then
                oResult.ErrorCode = "002"
                oResult.ErrorMessage = "EDI方法" & oIn.Method & "不存在或无效"
            ElseIf oType.MTInOutType = 0 Then
                Dim strAnswer As String = ""
                If oIn.DataContent.Length = 0 Then oIn.DataContent = RecordData(oIn)
                If PostData(oType, oIn.DataContent, strAnswer) AndAlso Taken(oIn, strAnswer) Then
                    oResult.OK = True
                    oResult.Data = strAnswer
                Else
                    oResult.ErrorCode = "003"
                    oResult.ErrorMessage = ErrorMessage
                End If
            Else
                oResult.OK = True
            End If
            ErrorMessage = If(oResult.OK, "", oResult.ErrorMessage)

            If bFound Then
                Dim oHis As New SysEDIOpHis
                oHis.SetService(m_objService)
                oHis.EDIOpTypeIdx = oType.EDIOpTypeIdx
                oHis.HisData = oIn.DataContent & ""
                oHis.ResultData = If(oResult.OK, oResult.Data, oResult.ErrorMessage)
                oHis.ExecDate = Now
                oHis.SaveToDB()
            End If
            Dim oLog As New SysEDIOpMain
            oLog.SetService(m_objService)
            oLog.MakeEDIResult(If(bFound, oType.EDIOpTypeIdx, 0), bFound AndAlso oType.MTInOutType <> 0, If(oResult.OK, 1, 0),
                               If(oResult.OK, "", oResult.ErrorMessage), -1, -1, oIn.MainKey, oIn.DataContent, oResult.Data, oIn.Note, 1)
            Return oResult.OK
        End Function

        ''' <summary>
        ''' The record call oIn names by KeyID, as JSON of its fields: the rows of each of its tables
        ''' under the table's name (an order with its parts; a delivery bill with its
        ''' orders; an invoice with its fee lines and its buyer), or the sign sync's range KeyID to
        ''' MainKey; "" for a method that names none.
        ''' </summary>
        Private Function RecordData(ByVal oIn As EDIReceive) As String
            Dim lKey As Integer = CInt(m_objService.SB_MyVal(oIn.KeyID))
            Dim oData As New Dictionary(Of String, Object)
            Select Case oIn.Method.ToLower()
                Case "tms.orderbill"
                    oData("SvcOrderBill") = Rows("Select * From SvcOrderBill Where OrderBillID=?", lKey)
                    For Each strPart As String In {"Customer", "Shipper", "Port", "Quantity", "Stock"}
                        oData("SvcOrder" & strPart) = Rows("Select p.* From SvcOrder" & strPart & " p Inner Join SvcOrderBill o On o.Order" & strPart & "ID=p.Order" & strPart & "ID Where o.OrderBillID=?", lKey)
                    Next
                Case "tms.setdeliverybill", "tms.dledeliverybill"
                    oData("TrkCarBill") = Rows("Select * From TrkCarBill Where TrkCarBillID=?", lKey)
                    oData("SvcOrderBill") = Rows("Select * From SvcOrderBill Where OrderBillID In (Select OrderBillID From TrkTransBill Where TrkCarBillID=?) Order By OrderBillID", lKey)
                Case "baiwang.output.invoice.issue"
                    oData("SvcInvoice") = Rows("Select * From SvcInvoice Where InvoiceID=?", lKey)
                    oData("SvcInvoiceFee") = Rows("Select * From SvcInvoiceFee Where InvoiceID=? Order By InvoiceFeeID", lKey)
                    oData("MTObject") = Rows("Select m.* From MTObject m Inner Join SvcInvoice i On i.AccountObjectNo=m.ObjectNo Where i.InvoiceID=?", lKey)
                Case "tms.signdeliverybill"
                    oData("StartDate") = oIn.KeyID
                    oData("EndDate") = oIn.MainKey
                Case Else
                    Return ""
            End Select
            Return Newtonsoft.Json.JsonConvert.SerializeObject(oData)
        End Function

        ''' <summary>The rows strSQL selects for key lKey, their fields named as the database names them (lower case).</summary>
        Private Function Rows(ByVal strSQL As String, ByVal lKey As Integer) As DataTable
            Dim oTable As DataTable = m_objService.DB_CmdTable(strSQL, lKey)
            For Each oColumn As DataColumn In oTable.Columns
                oColumn.ColumnName = oColumn.ColumnName.ToLower()
            Next
            Return oTable
        End Function

        ''' <summary>
        ''' Whether the partner took call oIn: an answer {"success":false,"message":...} is its
        ''' refusal (in ErrorMessage). What the pages read of a push follows a taken one: the order
        ''' is marked pushed (SingleType 1), the delivery bill pushed (CarAirSeaType 1) with the
        ''' code the partner answers (data.deliveryCode, as CarBillCode), a withdrawn one 2.
        ''' </summary>
        Private Function Taken(ByVal oIn As EDIReceive, ByVal strAnswer As String) As Boolean
            Dim oAnswer As Newtonsoft.Json.Linq.JObject
            Try
                oAnswer = Newtonsoft.Json.Linq.JObject.Parse(strAnswer)
            Catch
                Return True
            End Try
            If oAnswer.Value(Of Boolean?)("success") = False Then ErrorMessage = oAnswer.Value(Of String)("message") & "" : Return False
            Dim lKey As Integer = CInt(m_objService.SB_MyVal(oIn.KeyID))
            Select Case oIn.Method.ToLower()
                Case "tms.orderbill" : m_objService.DB_CmdTable("Update SvcOrderBill Set SingleType=1 Where OrderBillID=?", lKey)
                Case "tms.setdeliverybill" : m_objService.DB_CmdTable("Update TrkCarBill Set CarAirSeaType=1, CarBillCode=? Where TrkCarBillID=?", CStr(oAnswer.SelectToken("data.deliveryCode")) & "", lKey)
                Case "tms.dledeliverybill" : m_objService.DB_CmdTable("Update TrkCarBill Set CarAirSeaType=2 Where TrkCarBillID=?", lKey)
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Posts strData to the address of operation type oType (the data as parameter
        ''' MTSendParaData, else as the body, after MTSendParaOther; MTEDIUid/MTEDIPwd as the login).
        ''' </summary>
        Private Function PostData(ByVal oType As SysEDIOpMTType, ByVal strData As String, ByRef strResult As String) As Boolean
            If oType.MTSendURL.Trim().Length = 0 Then ErrorMessage = "EDI操作类型" & oType.EDIOpTypeIdx & "没有发送地址" : Return False
            Dim strBody As String = oType.MTSendParaOther.Trim()
            If oType.MTSendParaData.Trim().Length > 0 Then
                If strBody.Length > 0 Then strBody &= "&"
                strBody &= Uri.EscapeDataString(oType.MTSendParaData.Trim()) & "=" & Uri.EscapeDataString(strData & "")
            Else
                strBody &= strData
            End If
            Try
                Using oClient As New System.Net.WebClient
                    oClient.Encoding = System.Text.Encoding.UTF8
                    If oType.MTEDIUid.Length > 0 Then oClient.Credentials = New System.Net.NetworkCredential(oType.MTEDIUid, oType.MTEDIPwd)
                    If oType.MTSendParaData.Trim().Length > 0 Then oClient.Headers(System.Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                    strResult = oClient.UploadString(oType.MTSendURL.Trim(), "POST", strBody)
                End Using
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace
