''' <summary>
''' Shows the operation records of one order bill, chosen by OrderBillID in the query string. Each
''' row gets an image link that asks the Android host to open its record page. On the first request
''' the bill is loaded to display its code, and the list is filtered to that bill. The link is
''' rebuilt on every request and carries column 0 as OrderOperateID, plus the bill id and UID.
''' </summary>
Public Class ScanOrderOperateList
    Inherits AWWebSvrCtl.SysPageBase

    Public oOBL As New AWFMSMain.SvcCBWholeBill


    Public strOrderBillCode As String
    Public lTruckBillID As Integer
    Public lOrderBillID As Integer
    Public strUID As String = ""

    Public bSaveOK As Boolean = False

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))

        Dim strBase As String
        strBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

        If Not IsPostBack Then
            oOBL.SetService(G_objService)

            ' If the bill fails to load, the code box stays empty but the list is still filtered
            ' to that id.
            If oOBL.LoadFromDB(lOrderBillID) Then
                txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            End If

            Ctllistview1.AttSQL = " and  SvcOrderBill.OrderBillID='" & lOrderBillID & "' "

        Else
        End If
        Dim strURL As String
        Dim strJS As String

        ' A javascript: link is URL-decoded once before it runs, so the UID is encoded twice.
        strURL = strBase & "/WMSHandle/ScanOrderOperateRec.aspx?OrderOperateID=@COL(0)@&OrderBillID=" & lOrderBillID & "&UID=" & Server.UrlEncode(strUID).Replace("%", "%25") & ""
        strJS = "javascript:CargoWebAgent.AndroidShowPage(55,""" & strURL & ""","""")"

        Ctllistview1.ImageColAdd(2, "../SysBase/Images/WareHouse/InsertBarCode.png", strJS, "添加条形码", "", "_blank")
    End Sub

End Class
