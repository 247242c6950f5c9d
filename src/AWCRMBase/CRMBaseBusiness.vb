Namespace Global.AWCRMBase
    ''' <summary>A CRM customer (table CRMBase, key CRMBaseNo): its sales, review and credit data.</summary>
    Public Class CRMBaseBusiness
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>SysFlowNo rule that numbers new customers.</summary>
        Public Const FlowNoCRMBase As Integer = 9901

        Public Sub New()
            ' Binds the object to table CRMBase with CRMBaseNo as its key, which LoadFromDB below
            ' looks up.
            MyBase.New("CRMBase", "CRMBaseNo")
        End Sub

        Public Property CRMBaseNo As String
        Public Property RemberCode As String
        Public Property ValidFlag As Integer
        Public Property CRMBaseAltek As String
        Public Property DiscussStagFlag As Integer
        Public Property CRMBaseNameC As String
        Public Property CRMBaseNameE As String
        Public Property CRMBaseBelongFlag As Integer
        Public Property CRMBaseSourceFlag As Integer
        Public Property CRMBaseLevelFlag As Integer
        Public Property CRMBaseClassFlag As String
        Public Property MakingPersonNo As String
        Public Property MakingPersonDate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date
        Public Property CRMBaseWebURL As String
        Public Property SalesAffiliatedNo As String
        Public Property SalesSessionNo As String
        Public Property SalesNo As String
        Public Property ApprovalFlag As Integer
        Public Property ApprovalDate As Date
        Public Property ApprovalPersonNo As String
        Public Property ObjectNo As String
        Public Property CRMBaseType As Integer
        Public Property CRMBaseNote As String
        Public Property EnterpriseScale As String
        Public Property CustomerFocus As String
        Public Property ObjectVariable As String
        Public Property UnifiedsocialCode As String
        Public Property RegisteredCapital As String
        Public Property ObjectType As Integer
        Public Property StandarCode As String
        Public Property CRMBaseModule As String
        Public Property ReviewFlag As Integer
        Public Property ReviewDate As Date
        Public Property ReviewPersonNo As String
        Public Property Reviewnote As String
        Public Property TaxCode As String
        Public Property EMail3 As String
        Public Property RMBBankCode As String
        Public Property RMBBankName As String
        Public Property PaymentType As Integer
        Public Property CreditPeriod As String
        Public Property CRMBaseCSFlag As Integer
        Public Property CreditLimit As Decimal
        Public Property CreditDeadline As Date

        ''' <summary>Reads the customer whose number is strCRMBaseNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strCRMBaseNo As String) As Boolean
            ' Reads the customer by number through the base class's key lookup; the Boolean
            ' reports success.
            Return LoadFromDBKey(strCRMBaseNo)
        End Function

        ''' <summary>The number of a new customer of object type lObjectType: the next number of flow rule 9901 (the type is the rule's caller text).</summary>
        Public Function makeCRMBaseNo(ByVal lObjectType As Integer) As String
            ' The object type is turned into text and passed as the caller text of rule 9901. Type
            ' 2, for example, passes "2". Customers of every object type use the same rule with a
            ' different caller text.
            Return m_objService.FL_GenerateFlowNo(FlowNoCRMBase, CStr(lObjectType))
        End Function

        ''' <summary>
        ''' Sends a mail through SMTP server strSmtpServer, logging in as strUser/strPassword when a user
        ''' is given. The appSettings keys SmtpServer and SmtpPort, when set, name the server used instead.
        ''' strAttachFile: a file to attach ("" none); bHtml: the body is HTML.
        ''' </summary>
        Public Sub sendMail(ByVal strSmtpServer As String, ByVal strUser As String, ByVal strPassword As String, ByVal strCC As String,
                            ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strBody As String,
                            ByVal strAttachFile As String, ByVal bHtml As Boolean)
            ' A configured SmtpServer takes priority over the argument. A missing or empty key
            ' falls back to strSmtpServer.
            Dim strServer As String = System.Configuration.ConfigurationManager.AppSettings("SmtpServer")
            If String.IsNullOrEmpty(strServer) Then strServer = strSmtpServer
            Dim lPort As Integer = 25
            ' When SmtpPort is missing or not a number, TryParse writes 0 into lPort. The starting
            ' value 25 is then lost, and the next line restores it.
            Integer.TryParse(System.Configuration.ConfigurationManager.AppSettings("SmtpPort"), lPort)
            ' Also replaces a configured port of zero or less with 25.
            If lPort <= 0 Then lPort = 25
            ' The Using block disposes the message, and its attachments with it, even when Send
            ' throws.
            Using oMail As New System.Net.Mail.MailMessage()
                oMail.From = New System.Net.Mail.MailAddress(strFrom)
                ' Semicolons are changed to commas because a single Add call accepts a
                ' comma-separated list. For example, "a@x;b@y" adds two recipients.
                oMail.To.Add(strTo.Replace(";", ","))
                ' CC is optional: a blank or space-only string adds no copy recipients.
                If strCC.Trim().Length > 0 Then oMail.CC.Add(strCC.Replace(";", ","))
                oMail.Subject = strSubject
                oMail.Body = strBody
                oMail.IsBodyHtml = bHtml
                ' UTF-8 for both subject and body keeps non-ASCII text readable in the sent mail.
                oMail.SubjectEncoding = System.Text.Encoding.UTF8
                oMail.BodyEncoding = System.Text.Encoding.UTF8
                ' The attachment is read from the path in strAttachFile; a blank path adds no
                ' attachment.
                If strAttachFile.Trim().Length > 0 Then oMail.Attachments.Add(New System.Net.Mail.Attachment(strAttachFile))
                Dim oClient As New System.Net.Mail.SmtpClient(strServer, lPort)
                ' Credentials are set only when a user name is given; otherwise the client keeps
                ' its defaults.
                If strUser.Length > 0 Then oClient.Credentials = New System.Net.NetworkCredential(strUser, strPassword)
                ' Send runs synchronously, and nothing here catches its exceptions, so SMTP or
                ' address errors reach the caller.
                oClient.Send(oMail)
            End Using
        End Sub
    End Class
End Namespace
