' Lets a user put one inbound item line onto new pallets. The item id comes from the query string.
' On first load, one grid row is filled with the item's numbers and the quantity still open, and
' the list view is filtered to the pallet detail rows already made for that item. On save, each
' grid row with a positive quantity and a location becomes a pallet plus one detail row. After
' that, the item's completion fields are set or reset from the total now on pallets, and row 0 of
' the grid is refreshed. All data access goes through the shared G_objService.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Math
Imports ADODB
Imports Newtonsoft.Json
Imports Tatium.SysInterface.BaseBiz
Imports Tatium.AWSysInterface.BaseBiz
Imports Tatium.SysInterface
Imports Tatium.AWSysInterface
Imports Tatium.AWWMSMain
Imports System.Web.UI.HtmlControls

Imports AWSysBase.PGCommon
Imports AWSysBase.PublicGlobal

Imports ObneNia.PGGlobal
Partial Public Class WMSInItemQuickGroup
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Item id read from the InItemID query value on every request; Page_Load sets it before the
    ''' save handler runs, and every query, the list filter and LoadFromDB key on it.
    ''' </summary>
    Public lInItemID As Integer
    Public lOK As Integer = 0
    ''' <summary>
    ''' Extra filter handed to the list view so it shows only pallet detail rows of this item, e.g.
    ''' id 57 gives " And WMSPalletDtl.InItemID=57".
    ''' </summary>
    Public strAttSQL As String = ""

    Dim oMakeFee As New Fennoza.AWFinMain.FunMakeFee
 
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: 该方法调用是 ASP.NET Web 窗体设计器所必需的
        '不要使用代码编辑器修改它
        '
        InitializeComponent()
    End Sub

#Region "Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lInItemID = G_objService.SB_MyVal(Me.Request.Item("InItemID"))

        ' Only the first request fills the grid; ShowEditData calls AddRow, so running it on a
        ' postback would add a further row beside what the user entered.
        If Not (IsPostBack) Then
            Call ShowEditData()
        End If

        strAttSQL = " And WMSPalletDtl.InItemID=" & lInItemID
        Ctllistview1.AttSQL = strAttSQL
        Ctllistview1.DoNewUpdate = 32

        ' Button text and tooltip come from caption lookups by number rather than fixed strings.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        Call PrvCheck()

    End Sub

 
    ''' <summary>
    ''' Builds the grid's starting row from the item record; if the item is not found or its open
    ''' quantity is zero or less, no row is added and the grid stays empty. The return value stays
    ''' False on every path.
    ''' </summary>
    Private Function ShowEditData() As Boolean
        Dim rsTemp As ADODB.Recordset

        ShowEditData = False

        If lInItemID < 1 Then Exit Function

        ' The value of Fun_CanAddToPalletItem is used as the quantity still open; it becomes the
        ' default row quantity, and the freeze flag starts at 0 with no location.
        rsTemp = G_objService.DB_ExecSelectSQL("Select oInMain.Fun_CanAddToPalletItem(WMSInItem.InItemID) as Qty,WMSInItem.* from  WMSInItem where InItemID='" & lInItemID & "'", False)
        If rsTemp.EOF = False Then
            If G_objService.SB_MyVal(rsTemp.Fields("Qty").Value) > 0 Then

                CtlGridEdit1.AddRow()
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemCargoNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemCargoNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemStyleNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemStyleNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemCodeNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemCodeNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemQty")) = G_objService.SB_MyVal(rsTemp.Fields("Qty").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag")) = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Refreshes row 0 after a save without adding a row. With quantity still open, it rewrites the
    ''' row with the new figure and blanks LocationNo, so a location must be chosen again before
    ''' that row can make another pallet. With nothing open, it clears row 0. If the item is not
    ''' found, the grid is left as is.
    ''' </summary>
    Private Function ShowData() As Boolean
        Dim rsTemp As ADODB.Recordset

        ShowData = False

        If lInItemID < 1 Then Exit Function

        rsTemp = G_objService.DB_ExecSelectSQL("Select oInMain.Fun_CanAddToPalletItem(WMSInItem.InItemID) as Qty,WMSInItem.* from  WMSInItem where InItemID='" & lInItemID & "'", False)
        If rsTemp.EOF = False Then
            If G_objService.SB_MyVal(rsTemp.Fields("Qty").Value) > 0 Then
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemCargoNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemCargoNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemStyleNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemStyleNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemCodeNo")) = G_objService.SB_MyTrim(rsTemp.Fields("InItemCodeNo").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("InItemQty")) = G_objService.SB_MyVal(rsTemp.Fields("Qty").Value)
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag")) = 0
                CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("LocationNo")) = ""
            Else
                CtlGridEdit1.ClearGridCtl(0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns grid rows into pallets, per row: cap the quantity, save the pallet, save its detail,
    ''' recompute completion, refresh the grid. A failed row does not stop the loop, and
    ''' m_strErrorMsg ends up holding the message of the last failure.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim objPallet As New WMSPallet
        Dim objPalletDtl As New WMSPalletDtl

        Dim rsTemp As ADODB.Recordset

        objPallet.SetService(G_objService)
        objPalletDtl.SetService(G_objService)

        Dim objCurInItem As New WMSInItem

        objCurInItem.SetService(G_objService)
        ' Nothing is saved if the item cannot be loaded; its InMainID, cargo data, pack size and
        ' status feed every pallet and detail below.
        If objCurInItem.LoadFromDB(lInItemID) = False Then Exit Sub


        For i As Integer = 0 To CtlGridEdit1.Rows - 1

            ' Before each row the remaining quantity is read again, and the current row's quantity is
            ' lowered to it, so no row asks for more than is still left on the line.
            rsTemp = G_objService.DB_ExecSelectSQL("Select oInMain.Fun_CanAddToPalletItem(WMSInItem.InItemID) as Qty,WMSInItem.* from  WMSInItem where InItemID='" & lInItemID & "'", False)
            If rsTemp.EOF = False Then
                If G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("InItemQty"))) > G_objService.SB_MyVal(rsTemp.Fields("Qty").Value) Then
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("InItemQty")) = G_objService.SB_MyVal(rsTemp.Fields("Qty").Value)
                End If
            End If

            ' Rows whose quantity is zero, for example capped to 0 when nothing is open, or whose
            ' location is blank are skipped without a message.
            If G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("InItemQty"))) > 0 And G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("LocationNo"))) <> "" Then

                objPallet.SetService(G_objService)
                ' The same pallet object is reused for every row, so it is cleared first to start
                ' a new record instead of carrying the previous row's values.
                objPallet.ClearData(False)
                objPallet.InMainID = objCurInItem.InMainID
                objPallet.UseCount = 1
                objPallet.AddType = 0
                objPallet.PalletCargoNos = objCurInItem.InItemCargoNo
                objPallet.PalletCargoNames = objCurInItem.InItemCargoName
                objPallet.MakingDate = Now
                ' Parameter 101 is used as the person number here and again when the item is
                ' marked complete.
                objPallet.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ' Every pallet takes the freeze flag from its own row.
                objPallet.PltFreezeFlag = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("PltFreezeFlag")))
                objPallet.LocationNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("LocationNo")))

                ' The PalletID given to the detail below is read from the pallet object after this
                ' save.
                If objPallet.SaveToDB(1) = True Then

                    objPalletDtl.SetService(G_objService)
                    objPalletDtl.ClearData(False)
                    objPalletDtl.InItemID = objCurInItem.InItemID
                    objPalletDtl.PalletID = objPallet.PalletID
                    objPalletDtl.PalletInCount = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("InItemQty")))
                    ' Packages round up: 25 pieces at 10 per package gives 2.5, stored as 3.
                    objPalletDtl.PackageQty = Math.Ceiling(G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("InItemQty"))) / objCurInItem.InQtyPerPackage)
                    objPalletDtl.PalletDtlStatus = objCurInItem.InItemStatus
                    If objPalletDtl.SaveToDB(-1) = True Then

                        ' After the detail is stored, the total pieces on pallets for the item is
                        ' compared with its InItemQty. If they are equal, the item is marked done
                        ' with the current time and user; otherwise OverDate goes back to 1900-1-1
                        ' and the person is cleared.
                        rsTemp = G_objService.DB_ExecSelectSQL("Select oInMain.Fun_TotalPalletDtlPCS(WMSInItem.InItemID) as Qty from  WMSInItem where InItemID='" & lInItemID & "'", False)
                        If rsTemp.EOF = False Then
                            If G_objService.SB_MyVal(rsTemp.Fields("Qty").Value) = objCurInItem.InItemQty Then

                                objCurInItem.OverDate = Now()
                                objCurInItem.OverPersonNo = G_objService.LG_GetParaStr(101)
                                objCurInItem.SaveToDB()
                            Else
                                objCurInItem.OverDate = CDate("1900-1-1")
                                objCurInItem.OverPersonNo = ""
                                objCurInItem.SaveToDB()
                            End If

                            ShowData()
                        End If
                    Else
                        Dim strSQL As String
                        ' The pallet was already saved, so it is deleted again to leave no pallet
                        ' without a detail row.
                        strSQL = "Delete from WMSPallet where PalletID =" & objPallet.PalletID
                        G_objService.DB_ExecUpdateSQL(strSQL, False)

                        Me.m_strErrorMsg = objPalletDtl.ErrorMessage
                    End If
                Else
                    Me.m_strErrorMsg = objPallet.ErrorMessage
                End If

            End If
        Next
    End Sub

    Private Sub PrvCheck()

    End Sub
End Class
