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
            If oType.MTSendURL.Trim().Length = 0 Then ErrorMessage = "EDI操作类型" & oHis.EDIOpTypeIdx & "没有发送地址" : Return False

            Dim strBody As String = oType.MTSendParaOther.Trim()
            If oType.MTSendParaData.Trim().Length > 0 Then
                If strBody.Length > 0 Then strBody &= "&"
                strBody &= Uri.EscapeDataString(oType.MTSendParaData.Trim()) & "=" & Uri.EscapeDataString(strHisData & "")
            Else
                strBody &= strHisData
            End If
            Dim strResult As String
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
            oHis.HisData = strHisData & ""
            oHis.ResultData = strResult
            oHis.ExecDate = Now
            If Not oHis.SaveToDB() Then ErrorMessage = oHis.ErrorMessage : Return False
            Return True
        End Function
    End Class
End Namespace
