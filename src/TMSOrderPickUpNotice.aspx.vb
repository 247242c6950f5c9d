' Produces a PDF pickup notice for one truck carrier bill. On the first request it runs a query
' that returns the carrier bill's orders of inner type 182 with shipper, consignee and carrier
' names. For each row it loads print template 2327 and either creates oPDF at the template's paper
' size or adds a page, then draws the row with MakeSouce. The row being drawn is kept in rows, so
' the GridNewPage handler can redraw it on pages oPDF adds. When SendMail is 1, the PDF built so
' far is written to a file under the configured download folder. At the end any PDF is sent as the
' response. SendMailByWebMailNew mails an HTML body with a PDF attachment through authenticated
' SMTP.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWCommon
Imports Tatium.AWSysPDF
Imports System.Data.SqlClient

Public Class TMSOrderPickUpNotice
    Inherits AWWebSvrCtl.SysPageBase
#Region "定义变量"
    ''' <summary>
    ''' Row currently being printed; the GridNewPage handler reuses it.
    ''' </summary>
    Private rows As System.Data.DataRow
    Private lMyOrderBillID As Integer = 0
    Private lTrkCarBillID As Integer = 0
    Private lSendMail As Integer = 0
#End Region

#Region "Form变量"
#End Region
#Region "窗体事件"
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMyOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        lTrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        ' Only the value 1 turns on the file export inside the loop.
        lSendMail = G_objService.SB_MyVal(Request("SendMail"))
        Dim strSQL As String = ""
        Dim oDTNew As DataTable = Nothing
        If Page.IsPostBack = False Then
            strSQL = ""
            ' The query text is built line by line with vbCrLf; the bill ID goes in through CStr
            ' of an Integer, so only a number is appended.
            strSQL = strSQL + vbCrLf + "Select"
            strSQL = strSQL + vbCrLf + "	CustomerNo.ObjectNameC As ObjCustomerNo"
            strSQL = strSQL + vbCrLf + "	,TruckCarrierNo.ObjectNameC As ObjTruckCarrierNo"
            strSQL = strSQL + vbCrLf + "	,SvcOrderShipper.Shipper"
            strSQL = strSQL + vbCrLf + "	,SvcOrderShipper.ShipperTel"
            strSQL = strSQL + vbCrLf + "	,SvcOrderShipper.Consignee"
            strSQL = strSQL + vbCrLf + "	,SvcOrderShipper.ActConsigneeNo"
            strSQL = strSQL + vbCrLf + "	,SvcOrderShipper.ConsigneeTel"
            strSQL = strSQL + vbCrLf + "	,SvcOrderBill.OrderBillID"
            strSQL = strSQL + vbCrLf + "	,TrkCarBill.CarBillFlowNo"
            strSQL = strSQL + vbCrLf + "From"
            ' All joins are inner, so an order missing its shipper, customer, or either MTObject
            ' name row is left out of the notice.
            strSQL = strSQL + vbCrLf + "	TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID "
            strSQL = strSQL + vbCrLf + "	Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID "
            strSQL = strSQL + vbCrLf + "	Inner Join SvcOrderShipper On SvcOrderBill.OrderShipperID = SvcOrderShipper.OrderShipperID"
            strSQL = strSQL + vbCrLf + "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            strSQL = strSQL + vbCrLf + "	Inner Join MTObject As CustomerNo On SvcOrderCustomer.CustomerNo = CustomerNo.ObjectNo"
            strSQL = strSQL + vbCrLf + "	Inner Join MTObject As TruckCarrierNo On TrkCarBill.TruckCarrierNo = TruckCarrierNo.ObjectNo"
            strSQL = strSQL + vbCrLf + "Where "
            strSQL = strSQL + vbCrLf + "	SvcOrderBill.OBLInnerType=182 And TrkCarBill.TrkCarBillID = " & CStr(lTrkCarBillID)
            oDTNew = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oDTNew Is Nothing = False Then
                If oDTNew.Rows.Count > 0 Then
                    Dim arriveNo As System.Data.DataRow = Nothing
                    ' Each returned order gives one page: the first row creates the document,
                    ' later rows add a page.
                    For i As Integer = 0 To oDTNew.Rows.Count - 1 Step 1
                        arriveNo = oDTNew.Rows(i)
                        rows = arriveNo
                        Dim strCriteria As String = ""

                        Dim oPrtTemplet As New SysPrtTemplet.SysPrtFile
                        oPrtTemplet.SetService(G_objService)
                        Dim TXprint As New AWSysPrint.SysPrintXML
                        TXprint.SetService(G_objService)
                        Dim mySysPrtTemplet As New SysPrtTemplet.CBaseTemplet
                        mySysPrtTemplet.SetService(G_objService)

                        oPrtTemplet.LoadFromDB(2327)
                        ' Narrows the print data to this bill and order, e.g. bill 5 and order 17
                        ' give " And TrkCarBill.TrkCarBillID=5 And SvcOrderBill.OrderBillID= 17".
                        strCriteria = " And TrkCarBill.TrkCarBillID=" & CStr(lTrkCarBillID) & " And SvcOrderBill.OrderBillID= " & oDTNew.Rows(i).Item("OrderBillID")
                        Dim sXML As String = TXprint.GetXMLPrint(510, 510, lTrkCarBillID, strCriteria,
                                                                0, "")
                        If mySysPrtTemplet.MakeLoadTemplet(oPrtTemplet.TempletData) Then
                            If mySysPrtTemplet.MakeLoadTemplet(oPrtTemplet.TempletData) Then
                                ' The document is created once, with the template's paper size and
                                ' the given font settings; later rows reuse it through AddPage
                                ' with the same size.
                                If oPDF Is Nothing Then
                                    oPDF = New ExportPDF(Me, mySysPrtTemplet.MakePaperSize, 9, "STSong-Light,Bold", "UniGB-UCS2-H")
                                Else
                                    oPDF.AddPage(mySysPrtTemplet.MakePaperSize)
                                End If


                                ' Draws this row's fields onto the page just created or added.
                                Call MakeSouce(rows)


                            End If

                            If lSendMail = 1 Then

                                Dim strFileName = ""
                                ' The name is the date plus seconds, followed by Int(8999 * Rnd()
                                ' + 1000), a number from 1000 to 9998.
                                strFileName = Now.ToString("yyyyMMddss") & Int(8999 * Rnd() + 1000)

                                Dim lBytes As Byte() = oPDF.ExportStream().GetBuffer

                                ' The folder comes from the TMSDownloadPath app setting, mapped to
                                ' a physical path.
                                Dim sStreamFilePath As String = IO.Path.Combine(Server.MapPath(ConfigurationManager.AppSettings("TMSDownloadPath")), strFileName & ".pdf")
                                Dim oStream As System.IO.FileStream = System.IO.File.OpenWrite(sStreamFilePath)
                                oStream.Write(lBytes, 0, lBytes.Length)
                                oStream.Flush()
                                oStream.Dispose()
                                oStream.Close()
                                oStream = Nothing
                                FileSystem.Kill(sStreamFilePath)
                            End If
                        End If
                    Next

                End If
            End If
        End If
        ' Response.End stops the rest of the page lifecycle, so nothing is appended to the PDF
        ' bytes. With no order printed there is no PDF, and the page is shown as it is.
        If oPDF Is Nothing = False Then
            oPDF.ExportResponse()
            Response.End()
        End If
    End Sub

    ''' <summary>
    ''' oPDF raises this with a page number, which is ignored; the current row's fields are drawn
    ''' again on the new page.
    ''' </summary>
    Private Sub oPDF_GridNewPage(ByVal lPage As Integer) Handles oPDF.GridNewPage
        If rows Is Nothing = False Then
            MakeSouce(rows)
        End If
    End Sub


#End Region
#Region "数据保存模块"
#End Region
#Region "显示模块"
#End Region

#Region "生成SendMail"
    ''' <summary>
    ''' Every position is an offset from CurY = 42: header texts at 42, names at 52, shipper and
    ''' consignee boxes at 60, phones at 72 and 82. Shipper and consignee use wrapped boxes 60 and
    ''' 68 wide and 50 high, so long values break onto several lines.
    ''' </summary>
    Private Sub MakeSouce(row As System.Data.DataRow)

        Dim CurY As Single
        CurY = 42

        oPDF.AddText(42, CurY, Format(Now, "yyyy年MM月dd日 HH:mm:ss"), 0, 15, "", ExportPDF.TextAlign.Left)
        oPDF.AddText(145, CurY, G_objService.SB_MyTrim(row.Item("CarBillFlowNo")), 0, 15, "", ExportPDF.TextAlign.Left)
        oPDF.AddText(40, CurY + 10, G_objService.SB_MyTrim("示例物流企业"), 0, 10, "", ExportPDF.TextAlign.Left)
        oPDF.AddText(130, CurY + 10, G_objService.SB_MyTrim(row.Item("ObjTruckCarrierNo")), 0, 10, "", ExportPDF.TextAlign.Left)
        oPDF.AddMultiText(40, CurY + 18, 60, 50, G_objService.SB_MyTrim(row.Item("Shipper")), 0, 9, "", ExportPDF.TextAlign.Left, 400)
        oPDF.AddText(40, CurY + 30, G_objService.SB_MyTrim("010-55501234"), 0, 10, "", ExportPDF.TextAlign.Left)
        oPDF.AddMultiText(130, CurY + 18, 68, 50, G_objService.SB_MyTrim(row.Item("Consignee")), 0, 9, "", ExportPDF.TextAlign.Left, 400)
        oPDF.AddText(130, CurY + 30, G_objService.SB_MyTrim(row.Item("ActConsigneeNo")), 0, 10, "", ExportPDF.TextAlign.Left)
        oPDF.AddText(130, CurY + 40, G_objService.SB_MyTrim(row.Item("ConsigneeTel")), 0, 10, "", ExportPDF.TextAlign.Left)


        ' The header picture is opened read-only with FileShare.Read, so parallel requests can
        ' open the same file; it is placed at CurY - 37, i.e. 5.
        Dim drawStream As New System.IO.FileStream(Server.MapPath("~/RptFile/Picture/SGL模板抬头.jpg"), System.IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        oPDF.AddPicture(0, CurY - 37, 1, drawStream)
    End Sub

    ''' <summary>
    ''' Builds an HTML mail and sets the CDO configuration fields for authenticated SMTP over SSL on
    ''' port 465, using the sender address as the login. The attachment name is strTime plus ".pdf"
    ''' in a fixed folder, so strTime must match the stem of a PDF already written there. Any
    ''' exception writes an alert script that also closes the browser window.
    ''' </summary>
    Function SendMailByWebMailNew(ByVal Subject As String, ByVal HtmlBody As String, ByVal SendFrom As String, ByVal PassWord As String, ByVal SendTo As String, ByVal strTime As String) As Boolean

        Dim oMail As New System.Web.Mail.MailMessage  '实体化一个MailMessage类，
        Try

            oMail.To = SendTo   '要发送到的地方
            oMail.From = SendFrom '谁发的
            oMail.Subject = Subject '邮件的主题
            oMail.BodyFormat = System.Web.Mail.MailFormat.Html  '以 Html 格式发送
            oMail.Body = HtmlBody   '邮件的正文 body
            '------------------这个是邮件发送的核心部分，一定要加上，否则系统会拒绝发送--------------------
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1") '审核发送用户
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", SendFrom) '邮件用户名
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", PassWord) ' 用户密码
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", 465)
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserver", "smtp.ee-post.com")
            oMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpusessl", "true")
            oMail.Attachments.Add(New System.Web.Mail.MailAttachment("E:\SyriTec\TMS\文件下载\" + strTime + ".pdf"))
            System.Web.Mail.SmtpMail.Send(oMail) '发送，花的时间可能稍长！
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Response.Write("<script>alert('发送邮件失败！" & System.Web.HttpUtility.JavaScriptStringEncode(ex.Message) & "');window.close();</script>")
        End Try
    End Function
#End Region
End Class
