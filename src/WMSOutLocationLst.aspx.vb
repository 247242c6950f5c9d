Imports AWWebSvrCtl
Imports AWSysBase
Imports Tatium.AWWMSMain
''' <summary>
''' Lists stock that can be picked for one outbound pre-order item. The item comes from the
''' OutPreItemID request value and leads to its header, and both narrow the list query.
''' </summary>
Public Class WMSOutLocationLst
    Inherits SysPageBase
    Private oWMSOutPreMain As New WMSOutPreMain
    Private oWMSOutPreItem As New WMSOutPreItem
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置用户代码以初始化页面
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 在此处放置代码以初始化页面
        Dim lItemID As Integer
        lItemID = CInt(G_objService.SB_MyVal(Request.Item("OutPreItemID")))
        Dim strSQLHd As String
        oWMSOutPreMain.SetService(G_objService)
        oWMSOutPreItem.SetService(G_objService)
        strSQLHd = ""
        ' When the item does not load, the list is switched off instead of running an unfiltered
        ' query.
        If oWMSOutPreItem.LoadFromDB(lItemID) Then
            oWMSOutPreMain.LoadFromDB(oWMSOutPreItem.OutPreMainID)
            ' System value 20901 supplies the base condition. Each literal appended after it has
            ' its single quotes doubled, so a value such as O'Neil stays one SQL string.
            strSQLHd = G_objService.DB_GetSystemValue(20901)
            ' The warehouse matches by prefix, so any warehouse number that begins with the
            ' order's warehouse qualifies. The customer must match exactly.
            strSQLHd += " And WMSInMain.WareHouseNo Like '" & Replace(oWMSOutPreMain.WareHouseNo, "'", "''") & "%' And WMSInMain.InCustomerNo='" & Replace(oWMSOutPreMain.PreOutCustomerNo, "'", "''") & "' "
            strSQLHd += " And (WMSInItem.InItemCargoNo='" & Replace(oWMSOutPreItem.OutPreItemCargoNo, "'", "''") & "')"
            strSQLHd += " And (WMSInItem.InItemMatch1No='" & Replace(oWMSOutPreItem.OutPreItemMatch1No, "'", "''") & "')"
            strSQLHd += " And (WMSInItem.InItemStyleNo='" & Replace(oWMSOutPreItem.OutPreItemStyleNo, "'", "''") & "')"
            strSQLHd += " And (WMSInItem.InItemCodeNo='" & Replace(oWMSOutPreItem.OutPreItemCodeNo, "'", "''") & "')"
            strSQLHd += " And WMSInItem.ItemLock=0 and WMSInItem.ConfirmFlag=1 "
            ' Only pallets with pieces left are listed. For example, 10 in and 4 out leaves 6 and
            ' is shown, while 10 in and 10 out leaves 0 and is hidden.
            strSQLHd += " And (WMSPALLETDTL.PalletInCount -WMSPALLETDTL.OutPcsQty) >0"

            Me.Ctllistview1.AttSQL = strSQLHd & Me.CtlQuery1.GetQrySQL
        Else
            Me.Ctllistview1.Running = False
        End If
        ' The button parameters are set even when the item failed to load, in which case the
        ' header values come from an unloaded object.
        Me.Ctllistview1.BtnPara(0) = lItemID
        Me.Ctllistview1.BtnPara(1) = oWMSOutPreMain.OrderBillID
        Me.Ctllistview1.BtnPara(2) = oWMSOutPreMain.WareHouseNo
        Me.Ctllistview1.BtnPara(3) = oWMSOutPreMain.PreOutCustomerNo
        Me.Ctllistview1.MatchIdx = 1
        PrvCheck()
    End Sub

    Private Sub PrvCheck()

    End Sub
End Class
