''' <summary>
''' Lists the recipient rows addressed to the UID given in the query string. It adds an image column
''' whose javascript link asks the Android host to open the message detail page. The UID filter is
''' set only on the first request. The link is rebuilt on every request, with row columns 0 and 1
''' placed where the detail page reads ToPersonID and MessageID.
''' </summary>
Public Class ScanMsgRecvList
    Inherits AWWebSvrCtl.SysPageBase

    Public strUID As String = ""

    Public bSaveOK As Boolean = False

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        strUID = G_objService.SB_MyTrim(Request("UID"))

        Dim strBase As String
        strBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

        If Not IsPostBack Then


            ' Single quotes in the UID are doubled so the value stays inside the SQL string
            ' literal.
            Ctllistview1.AttSQL = " and  MsgToPerson.ToPersonNo='" & strUID.Replace("'", "''") & "' "

        Else
        End If

        Dim strURL As String
        Dim strJS As String

        ' A javascript: link is URL-decoded once before it runs, so the UID is encoded twice.
        strURL = strBase & "/WMSHandle/ScanMsgRecvRec.aspx?ToPersonID=@COL(0)@&MessageID=@COL(1)@&UID=" & Server.UrlEncode(strUID).Replace("%", "%25") & ""
        strJS = "javascript:CargoWebAgent.AndroidShowPage(53,""" & strURL & ""","""")"

        Ctllistview1.ImageColAdd(2, "../SysBase/Images/WareHouse/yuedu.png", strJS, "添加条形码", "", "_blank")

    End Sub

End Class
