Imports AWSvcMain
Imports AWFMSMain
Imports AWWebSvrCtl

Public Class ScanDriverOPList
    Inherits AWWebSvrCtl.SysPageBase
    Public oOBL As New SvcCBWholeBill
    Public strOrderBillCode As String
    Public lTruckBillID As Integer
    ''' <summary>
    ''' Overwritten on every load from the OrderBillID query value, so the -1 default is only what
    ''' the field holds before Page_Load runs.
    ''' </summary>
    Public lOrderBillID As Integer = -1
    Public strUID As String = ""
    Public bSaveOK As Boolean = False
#Region " Web 窗体设计器生成的代码 "

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '*** Do not change this at all.Disabled check Login !!! ***
        m_bCheckLogin = False
    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))

        Dim strDomain As String = modGlobal.HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        If Not IsPostBack Then
            ' A missing or non-positive OrderBillID widens the list to every process row for the
            ' driver given in UID, instead of the rows of one bill.
            If lOrderBillID > 0 Then
                ' AttSQL carries a filter fragment that begins with and; single quotes in the UID
                ' are doubled, so a UID of O'Neil is written as 'O''Neil' inside the literal.
                Ctllistview1.AttSQL = " and  (SvcOrderProcess.OrderBillID='" & lOrderBillID & "' and  SvcOrderProcess.DriverPersonNo='" & Replace(strUID, "'", "''") & "' )  "
            Else
                Ctllistview1.AttSQL = " and  SvcOrderProcess.DriverPersonNo='" & Replace(strUID, "'", "''") & "' "
            End If
        Else

        End If
        ' A javascript: link is URL-decoded once before it runs, so the UID is encoded twice.
        Dim strurlphoto As String = strDomain & "/WMSHandle/ScanDriverOPRec.aspx?OrderProcessID=@COL(0)@&OrderBillID=@COL(1)@&UID=" & Uri.EscapeDataString(strUID).Replace("%", "%25") & ""
        ' Each row's image link opens ScanDriverOPRec through CargoWebAgent.AndroidShowPage,
        ' passing the process id, bill id and driver UID that the page reads from its query
        ' string.
        Dim strJavaScriptPhoto As String = "javascript:CargoWebAgent.AndroidShowPage(46,""" & strurlphoto & ""","""")"
        Me.Ctllistview1.ImageColAdd(7, "../SysBase/Images/WareHouse/InsertBarCode.png", strJavaScriptPhoto, "添加条形码", "", "_blank")


    End Sub
End Class
