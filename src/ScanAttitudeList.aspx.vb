Imports AWCRMBase
Imports AWSvcMain
Imports AWFMSMain
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page

Public Class ScanAttitudeList
    Inherits AWWebSvrCtl.SysPageBase
    Public oOBL As New SvcCBWholeBill
    Public strOrderBillCode As String
    Public lTruckBillID As Integer
    Public lOrderBillID As Integer
    Public strUID As String = ""
    Public bSaveOK As Boolean = False

    ''' <summary>
    ''' Clears the base page's login-check flag before Load runs.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Me.m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Filters the list to order processes assigned to the driver in UID. A positive OrderBillID
    ''' narrows it further to that bill. The filter is set only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))
        Dim strUrl As String
        strUrl = modGlobal.HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        If Not IsPostBack Then
            If lOrderBillID > 0 Then
                Me.Ctllistview1.AttSQL = " and  (SvcOrderProcess.OrderBillID='" & lOrderBillID & "' and  SvcOrderProcess.DriverPersonNo='" & Replace(strUID, "'", "''") & "' )  "
            Else
                Me.Ctllistview1.AttSQL = " and  SvcOrderProcess.DriverPersonNo='" & Replace(strUID, "'", "''") & "' "
            End If
        Else
        End If
        Dim strCmd As String
        ' A javascript: link is URL-decoded once before it runs, so the UID is encoded twice.
        Dim strURLParams As String = strUrl & "/WMSHandle/ScanAttitudeRec.aspx?OrderProcessID=@COL(0)@&OrderBillID=@COL(1)@&UID=" & HttpUtility.UrlEncode(strUID).Replace("%", "%25") & ""
        ' The doubled quotes produce JavaScript string literals around the URL and around an empty
        ' third argument.
        strCmd = "javascript:CargoWebAgent.AndroidShowPage(48,""" & strURLParams & ""","""")"
        ' Adds an image column at index 7 whose click runs the command above.
        Ctllistview1.ImageColAdd(7, "../SysBase/Images/WareHouse/InsertBarCode.png", strCmd, "添加条形码", "", "_blank")
    End Sub

End Class
