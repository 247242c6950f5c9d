Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Fennoza.AWTruckMain

Partial Public Class TMSUnusualFeedback
    Inherits AWWebSvrCtl.SysPageBase

    Private oTrkAccident As New TrkAccident
    ''' <summary>
    ''' The dialog mode, read from the "Type" query value on every request. Values 1 to 4 choose
    ''' which text field of the record is shown and saved, 5 runs the confirmation step, and -1
    ''' remains only until Page_Load runs.
    ''' </summary>
    Private lMyType As Integer = -1
    ''' <summary>
    ''' The record key, read from "MainKey" on every request, including postbacks, so that
    ''' BtnSave_ServerClick can reload the same record. Any value of zero or less makes Page_Load
    ''' close the dialog.
    ''' </summary>
    Private lMyTrkAccidentID As Integer = -1


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lMyType = CInt(G_objService.SB_MyVal(Request.Item("Type")))
        lMyTrkAccidentID = CInt(G_objService.SB_MyVal(Request.Item("MainKey")))
        ' Binds the record to the page's service object before any LoadFromDB or SaveToDB call on
        ' it.
        oTrkAccident.SetService(G_objService)

        If lMyTrkAccidentID > 0 Then
        Else
            ' The script shows an alert in the browser and then calls G_DialogClose on the parent
            ' window, so the page runs as a child dialog. Exit Sub ends only Page_Load.
            Response.Write("<script >alert('异常ID错误！');parent.G_DialogClose();</script>")
            Exit Sub
        End If

        Dim strMsg As String = ""

        ' The textbox is filled only on the first request, so a postback keeps the text the user
        ' typed instead of reloading the stored value.
        If Not IsPostBack Then
            If lMyTrkAccidentID > 0 Then
                If oTrkAccident.LoadFromDB(lMyTrkAccidentID) Then
                    ' Each type maps to one field: 1 AcdAdvise, 2 AcdResult, 3 AcdToPerson2, 4
                    ' AcdNote. BtnSave_ServerClick writes back through the same mapping. Any other
                    ' value leaves the textbox empty.
                    Select Case lMyType
                        Case 1
                            txtUnusualFeedback.Value = oTrkAccident.AcdAdvise
                        Case 2
                            txtUnusualFeedback.Value = oTrkAccident.AcdResult
                        Case 3
                            txtUnusualFeedback.Value = oTrkAccident.AcdToPerson2
                        Case 4
                            txtUnusualFeedback.Value = oTrkAccident.AcdNote
                        Case 5
                            ' Type 5 never shows an editable value. It runs the confirmation as
                            ' soon as the page opens, then puts the returned text into the alert
                            ' and closes the dialog.
                            strMsg = MakeProjectManagerConfirms(lMyTrkAccidentID)
                            Response.Write("<script >alert('" + strMsg + "！');parent.G_DialogClose();</script>")
                    End Select
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reloads the record, copies the textbox into the field for the current type, moves
    ''' AcdStatusType forward and stamps that stage's date and person number. For example, type 2
    ''' sets AcdResult, sets the status to 10 and sets AcdPurchaseDate to Now.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        ' If the load fails, nothing is changed or saved.
        If oTrkAccident.LoadFromDB(lMyTrkAccidentID) Then
            ' A type outside 1 to 4 matches no case, so the record is saved back without changes.
            Select Case lMyType
                Case 1 '1调度&供应处理
                    oTrkAccident.AcdAdvise = txtUnusualFeedback.Value
                    oTrkAccident.AcdStatusType = 5     '采购处理
                    oTrkAccident.AcdDispatchDate = Now
                    oTrkAccident.AcdDispatchPersonNo = G_objService.LG_GetParaStr(101)
                Case 2 '2采购处理
                    oTrkAccident.AcdResult = txtUnusualFeedback.Value
                    oTrkAccident.AcdStatusType = 10     'QC处理
                    oTrkAccident.AcdPurchaseDate = Now
                    oTrkAccident.AcdPurchasePersonNo = G_objService.LG_GetParaStr(101)   '采购
                Case 3 '3QC处理
                    oTrkAccident.AcdToPerson2 = txtUnusualFeedback.Value
                    oTrkAccident.AcdStatusType = 20     '财务
                    oTrkAccident.AcdQCDate = Now
                    oTrkAccident.AcdQCPresonNo = G_objService.LG_GetParaStr(101)
                Case 4 '4财务处理
                    oTrkAccident.AcdNote = txtUnusualFeedback.Value
                    oTrkAccident.AcdStatusType = 25    '总经理
                    oTrkAccident.AcdGeneralManagerDate = Now
                    oTrkAccident.AcdGeneralManagerPresonNo = G_objService.LG_GetParaStr(101)
            End Select
        Else
            Response.Write("<script >alert('提交意见失败！');parent.G_DialogClose();</script>")
            Exit Sub
        End If

        If oTrkAccident.SaveToDB = False Then
            Response.Write("<script >alert('提交意见失败！');parent.G_DialogClose();</script>")
            Exit Sub
        Else
            ' Mail goes out only after a successful save and only for types 2, 3 and 4. A mail
            ' failure does not undo the save; the alert reports both outcomes.
            If lMyType = 2 Or lMyType = 3 Or lMyType = 4 Then
                If SendMailByWebMail("") = False Then
                    Response.Write("<script >alert('提交意见成功！但邮件发送失败！');parent.G_DialogClose();</script>")
                    Exit Sub
                End If
            End If

            Response.Write("<script >alert('提交意见成功！');parent.G_DialogClose();</script>")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Looks up the order code, customer, car bill and carrier for the page-level record and sends
    ''' an HTML mail to its AcdToCompany2. Returns True once Send completes, or False with
    ''' m_strErrorMsg set if anything in the Try throws. When the query returns no table or no rows,
    ''' the function ends without a Return, so it yields False without setting m_strErrorMsg.
    ''' </summary>
    Function SendMailByWebMail(filename As String) As Boolean
        Dim strSQL As String = ""
        Dim oTable As DataTable = Nothing


        strSQL += vbCrLf + "Select"
        strSQL += vbCrLf + "	SvcOrderBill.OrderBillCode"
        strSQL += vbCrLf + "	,CustomerNo.ObjectNameC As CustomerName"
        strSQL += vbCrLf + "	,TrkCarBill.CarBillFlowNo"
        strSQL += vbCrLf + "	,AcdToPerson1.ObjectNameC As TruckCarrierName"
        strSQL += vbCrLf + "From "
        strSQL += vbCrLf + "	TrkAccident "
        strSQL += vbCrLf + "	Inner Join SvcOrderBill On TrkAccident.OrderBillID = SvcOrderBill.OrderBillID"
        ' The accident filter sits in the first join's ON clause. Because that join is inner, only
        ' rows for this accident survive.
        strSQL += vbCrLf + "	And TrkAccident.TrkAccidentID=" & oTrkAccident.TrkAccidentID
        strSQL += vbCrLf + "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
        ' Left joins keep the row even when no name is found. The name columns then hold DBNull,
        ' which Convert.ToString in the body turns into an empty string.
        strSQL += vbCrLf + "	Left Join MTObject As CustomerNo On SvcOrderCustomer.CustomerNo = CustomerNo.ObjectNo"
        strSQL += vbCrLf + "	Inner Join TrkCarBill On TrkAccident.TrkCarBillID=TrkCarBill.TrkCarBillID"
        strSQL += vbCrLf + "	Left Join MTObject As AcdToPerson1 On TrkAccident.AcdToPerson1 = AcdToPerson1.ObjectNo"

        oTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        If oTable IsNot Nothing Then
            If oTable.Rows.Count > 0 Then
                Dim sSubject As String = ""
                Dim sBodyContent As String = ""


                ' The subject is plain text, so it is trimmed but not HTML-encoded.
                sSubject = "单号：" & G_objService.SB_MyTrim(oTable.Rows(0).Item("OrderBillCode")) & "异常订单处理状况"

                sBodyContent = "dear all:"


                sBodyContent += vbCrLf + "<br>"
                ' The body format is HTML, so every database and record value is passed through
                ' HtmlEncode before it is inserted.
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;JOB单号为:&nbsp;" & Server.HtmlEncode(Convert.ToString(oTable.Rows(0).Item("OrderBillCode"))) & ",分供方是:&nbsp;" & Server.HtmlEncode(Convert.ToString(oTable.Rows(0).Item("TruckCarrierName"))) & ",车牌号:&nbsp;" & Server.HtmlEncode(Convert.ToString(oTrkAccident.VehicleNo)) & "的异常护理处理信息 <br>"

                sBodyContent += vbCrLf + "<br>"
                sBodyContent += vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;事件原因:<br>"
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Server.HtmlEncode(oTrkAccident.AcdAnalysis) + "<br>"
                sBodyContent += vbCrLf + " &nbsp;&nbsp;&nbsp;&nbsp;调度&供应处理意见:<br>"
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Server.HtmlEncode(oTrkAccident.AcdAdvise) + "<br>"
                sBodyContent += vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;采购处理意见:<br>"
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Server.HtmlEncode(oTrkAccident.AcdResult) + "<br>"
                sBodyContent += vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;QC处理意见:<br>"
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Server.HtmlEncode(oTrkAccident.AcdToPerson2) + "<br>"
                sBodyContent += vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;总经理批示:<br>"
                sBodyContent = sBodyContent + vbCrLf + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Server.HtmlEncode(oTrkAccident.AcdNote) + ""


                Dim objMail As New System.Web.Mail.MailMessage

                Try
                    objMail.To = oTrkAccident.AcdToCompany2

                    objMail.From = "notify@mailhost.example"
                    objMail.Subject = sSubject
                    objMail.BodyFormat = Web.Mail.MailFormat.Html
                    objMail.Body = sBodyContent

                    ' The CDO configuration fields turn on authenticated SMTP over SSL. The
                    ' password and port come from AppSettings rather than from code.
                    objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1") '这里是使用邮箱的权限
                    objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", "notify@mailhost.example")
                    objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", System.Configuration.ConfigurationManager.AppSettings("SmtpPassword"))
                    objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", System.Configuration.ConfigurationManager.AppSettings("SmtpPort"))
                    objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpusessl", "true")

                    ' Every caller here passes an empty string, so no attachment is added.
                    If filename.Length > 0 Then  ' this code add attach
                        objMail.Attachments.Add(New System.Web.Mail.MailAttachment(filename))
                    End If

                    ' SmtpServer is a shared property, so setting it applies to every later
                    ' SmtpMail.Send in the process.
                    Web.Mail.SmtpMail.SmtpServer = System.Configuration.ConfigurationManager.AppSettings("SmtpServer")
                    Web.Mail.SmtpMail.Send(objMail)

                    Return True

                Catch ex As Exception
                    m_strErrorMsg = "发送邮件异常，" + ex.Message

                    Return False
                End Try

            Else
                ' 没有数据
            End If
        Else
            ' 执行SQL失败
        End If

    End Function


    ''' <summary>
    ''' Loads its own copy of the record. A Deduction of 5000 or more sets status 15 and stamps the
    ''' project manager fields. A lower Deduction, such as 4999, calls MakeCloseAccident and stamps
    ''' the same fields without changing the status. It returns the text shown in the alert.
    ''' </summary>
    Private Function MakeProjectManagerConfirms(lTrkAccidentID As Integer) As String
        MakeProjectManagerConfirms = ""

        Dim oTrkAccident As New TrkAccident
        oTrkAccident.SetService(G_objService)

        If oTrkAccident.LoadFromDB(lTrkAccidentID) Then

            If oTrkAccident.Deduction >= 5000 Then
                ' Single quotes in the person number are doubled so the text fits inside the SQL
                ' literal, while the integer key is appended directly. The update's result is not
                ' checked before the success message is built.
                G_objService.DB_ExecUpdateSQL("Update TrkAccident Set  AcdStatusType = 15,AcdProjectManagerDate=GetDate(),AcdProjectManagerPresonNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' Where TrkAccidentID=" & lTrkAccidentID, False)

                ' The mail is built from the page-level record loaded in Page_Load, not from the
                ' local copy updated just above.
                If SendMailByWebMail("") = False Then
                    MakeProjectManagerConfirms = "确认成功！已提交至QC!,邮件发送失败！"
                Else
                    MakeProjectManagerConfirms = "确认成功！已提交至QC!"

                End If

            Else
                If oTrkAccident.MakeCloseAccident(lTrkAccidentID) Then
                    G_objService.DB_ExecUpdateSQL("Update TrkAccident Set  AcdProjectManagerDate=GetDate(),AcdProjectManagerPresonNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' Where TrkAccidentID=" & lTrkAccidentID, False)

                    If SendMailByWebMail("") = False Then
                        MakeProjectManagerConfirms = "确认成功,邮件发送失败！"
                    Else
                        MakeProjectManagerConfirms = "确认成功！"
                    End If

                Else
                    ' On failure, the record's ErrorMessage becomes the alert text.
                    MakeProjectManagerConfirms = oTrkAccident.ErrorMessage
                End If

                ' Only the close path leaves here early. The status-15 path and the load-failure
                ' path both reach End Function with the return value already set.
                Exit Function
            End If

        Else
            MakeProjectManagerConfirms = oTrkAccident.ErrorMessage
        End If

    End Function

End Class
