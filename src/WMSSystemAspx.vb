' Two web pages for warehouse work. WMSPoPartAdd takes a piece count for one inbound stock item,
' checks it against the item's unallocated quantity and saves an outbound pre-item that copies the
' stock item's cargo details. WMSQuickMaterial sets client-side scripts on an editable grid of
' materials and saves each filled row as a material-usage record. Both pages must bind their
' business objects to G_objService before any load or save. Request values such as InItemID and
' MainID tie the saved records to their parent entries.
Imports System
Imports AWSysBase.ValidationCheck.RegularValidation
Imports AWSysBase.NewFuncForStr 'ForBase64
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports System.Web.HttpServerUtility
Imports Tatium.AWWMSMain
Public Class WMSPoPartAdd
  Inherits SysPageBase

#Region " Web Form Designer Generated Code "

  Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
  Protected WithEvents nmPCS As CtlNumber
  Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
  ''' <summary>
  ''' These objects are created with the page. Page_Load binds them to the service on every request,
  ''' before either of them is loaded or saved.
  ''' </summary>
  Public oWMSInItem As New WMSInItem
  Public oWMSOutPreItem As New WMSOutPreItem

  '该方法由 Web 窗体设计器所必需的
  '不要使用代码编辑器修改它。
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

  End Sub


  Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
    'CODEGEN: Web 窗体设计器所必需的方法调用
    '不要使用代码编辑器修改它。
    InitializeComponent()
  End Sub

#End Region

  Protected WithEvents texP As System.Web.UI.WebControls.TextBox
  Protected WithEvents texPCS As System.Web.UI.WebControls.TextBox
  Protected WithEvents texPx As System.Web.UI.WebControls.TextBox
  Protected WithEvents nmInStockPkgQty As CtlNumber
  Protected WithEvents nmInStockItemQty As CtlNumber
  Protected WithEvents nmInventoryPkg As CtlNumber
  Protected WithEvents nmInventoryQty As CtlNumber
  Protected WithEvents nmOutPreQtyPerPackage As CtlNumber

  ''' <summary>
  ''' This flag becomes True only after the pre-item is saved. It stays False when validation fails
  ''' or when no OutPreMainID is supplied.
  ''' </summary>
  Public bResutlBoolen As Boolean = False

  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '在此处放置初始化页的用户代码
    oWMSInItem.SetService(G_objService)
    oWMSOutPreItem.SetService(G_objService)
    m_lKeyID = G_objService.SB_MyVal(Request("OutPreItemID"))

    ' The count is prefilled only on the first request, so a value the user edits survives the
    ' postback.
    If IsPostBack = False Then
      Dim lInItemID As Integer = G_objService.SB_MyVal(Request("InItemID"))
      If lInItemID > 0 Then
        If oWMSInItem.LoadFromDB(lInItemID) = True Then
          ' The default is the quantity not yet allocated, for example InItemQty 100 minus
          ' InItemAllocateQty 30 gives 70.
          nmPCS.Value = oWMSInItem.InItemQty - oWMSInItem.InItemAllocateQty
        End If
      End If
    End If
  End Sub

  Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
    Call DoSave()
  End Sub
  Private Function DoSave() As Boolean
    ' The stock item is reloaded here because Page_Load loads it only when the request is not a
    ' postback. A save click is always a postback.
    Dim lInItemID As Integer = G_objService.SB_MyVal(Request("InItemID"))
    oWMSInItem.LoadFromDB(lInItemID)

    Dim decConfigPCS As Decimal = nmPCS.Value

    ' The limit is checked against current database values. Response.Write places the alert script
    ' in the response, and Exit Function stops the save.
    If decConfigPCS > oWMSInItem.InItemQty - oWMSInItem.InItemAllocateQty Then
      Response.Write("<script>alert('输入件数大于库存可配件数！')</script>")
      Exit Function
    End If
    If nmPCS.Value <= 0 Then
      Response.Write("<script>alert('输入件数不能小于等于0！')</script>")
      Exit Function
    End If

    Dim lOutPreMainID As Integer = G_objService.SB_MyVal(Request("OutPreMainID"))

    ' The earlier checks already ensure the count is positive, so in practice this test needs a
    ' valid OutPreMainID.
    If lOutPreMainID > 0 And decConfigPCS > 0 Then
      oWMSOutPreItem.OutPreMainID = lOutPreMainID
      oWMSOutPreItem.OutPreItemQty = decConfigPCS


      ' The package count is rounded up, for example 25 pieces at 12 per package gives
      ' Ceiling(2.083) = 3 packages. Without a per-package size, each piece counts as one package.
      If oWMSInItem.InQtyPerPackage > 0 Then
        oWMSOutPreItem.OutPrePackageQty = Math.Ceiling(nmPCS.Value / oWMSInItem.InQtyPerPackage)
      Else
        oWMSOutPreItem.OutPrePackageQty = oWMSOutPreItem.OutPreItemQty
      End If

      ' The descriptive fields are copied from the stock item. The cargo model takes the item's
      ' LocationNote.
      oWMSOutPreItem.OutPreItemCargoNo = oWMSInItem.InItemCargoNo
      oWMSOutPreItem.OutPreItemCargoName = oWMSInItem.InItemCargoName
      oWMSOutPreItem.OutPreItemPri = oWMSInItem.InItemPri
      oWMSOutPreItem.OutPreItemAmount = oWMSInItem.InItemAmount
      oWMSOutPreItem.OutPreItemVolumn = oWMSInItem.InItemVolumn
      oWMSOutPreItem.OutPreQtyPerPackage = oWMSInItem.InQtyPerPackage
      oWMSOutPreItem.OutPreItemStyleNo = oWMSInItem.InItemStyleNo
      oWMSOutPreItem.OutPreItemCodeNo = oWMSInItem.InItemCodeNo
      oWMSOutPreItem.OutPreItemCode = oWMSInItem.InItemCode
      oWMSOutPreItem.OutPreItemCargoModel = oWMSInItem.LocationNote
      oWMSOutPreItem.OutPreItemHSCode = oWMSInItem.InItemHSCode
      oWMSOutPreItem.OutPreItemTolVol = oWMSInItem.InItemTolVol
      oWMSOutPreItem.PackageName = oWMSInItem.PackageName
      oWMSOutPreItem.OutPreItemNote = oWMSInItem.InItemNote
      oWMSOutPreItem.OutPreItemColor = oWMSInItem.InItemColor
      oWMSOutPreItem.SaveToDB()
      bResutlBoolen = True
    End If
  End Function
End Class

Public Class WMSQuickMaterial
  Inherits SysPageBase

#Region " Web Form Designer Generated Code "

  Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm

  '该方法由 Web 窗体设计器所必需的
  '不要使用代码编辑器修改它。
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

  End Sub

  Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
    'CODEGEN: Web 窗体设计器所必需的方法调用
    '不要使用代码编辑器修改它。
    InitializeComponent()
  End Sub

#End Region
  Protected WithEvents CtlGridEdit1 As CtlGridEdit
  Protected WithEvents BtnSave1 As CtlButton
  Protected WithEvents BtnBack As CtlButton

  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The button caption and tooltip are looked up by numeric id through the service on every
    ' request.
    BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
    BtnSave.Attributes.Add("title", G_objService.DB_GetFieldCaption(7004009))
    CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("MaterialNo")) = "MTMaterialNo',0,'%ROW%"
    ' The column indexes are looked up by name, so the script follows the grid's layout. With
    ' indexes 2, 3 and 4 the string becomes onkeyup|OnGridTotalQty(%ROW%,2,3,4).
    Dim bScript As String = "onkeyup|OnGridTotalQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("UseCount") & "," & CtlGridEdit1.CvtColNameToIdx("UnitPrice") & "," & CtlGridEdit1.CvtColNameToIdx("UseFee") & ")"
    ' All three amount columns share the same keyup handler, so editing any of them calls the same
    ' client function.
    CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UseCount")) = bScript
    CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = bScript
    CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UseFee")) = bScript

  End Sub
  Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
  ''' <summary>
  ''' This flag is set to 1 only after SaveFeeToDB returns.
  ''' </summary>
  Public lOK As Integer = 0
  Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
    Call SaveFeeToDB()
    lOK = 1
  End Sub
  Private Sub SaveFeeToDB()
    ' One record object is reused for every row. ClearData(False) at the start of each row stops
    ' values from the previous row carrying over.
    Dim oData As New WMSUseMaterial
    oData.SetService(G_objService)
    Dim iCnt As Integer
    For iCnt = 0 To CtlGridEdit1.Rows - 1
      ' A row is saved only when its trimmed MaterialNo is non-empty and its UseCount converts to
      ' more than zero. Both sides of And are always evaluated.
      If G_objService.SB_MyTrim(CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("MaterialNo"))).Length > 0 And G_objService.SB_MyVal(CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("UseCount"))) > 0 Then
        oData.ClearData(False)

        ' The parent keys and the maker come from the request and the service, so every row saved
        ' in one click shares them.
        oData.MTInnerType = G_objService.SB_MyVal(Request("InnerType"))
        oData.MTMainID = G_objService.SB_MyVal(Request("MainID"))
        oData.MTSubID = G_objService.SB_MyVal(Request("InItemID"))
        oData.MakingDate = Now()
        oData.MakingPersonNo = G_objService.LG_GetParaStr(101)
        ' Each column is read only if the grid has it (index >= 0). A missing column leaves that
        ' field at its cleared value.
        If CtlGridEdit1.CvtColNameToIdx("MaterialNo") >= 0 Then
          oData.MaterialNo = CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("MaterialNo"))
        End If
        If CtlGridEdit1.CvtColNameToIdx("UserNo") >= 0 Then
          oData.UserNo = CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("UserNo"))
        End If
        If CtlGridEdit1.CvtColNameToIdx("UseCount") >= 0 Then
          oData.UseCount = G_objService.SB_MyVal(CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("UseCount")))
        End If
        If CtlGridEdit1.CvtColNameToIdx("UseFee") >= 0 Then
          oData.UseFee = G_objService.SB_MyVal(CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("UseFee")))
        End If
        If CtlGridEdit1.CvtColNameToIdx("MaterialNote") >= 0 Then
          oData.MaterialNote = CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("MaterialNote"))
        End If
        If CtlGridEdit1.CvtColNameToIdx("UseCount") >= 0 Then
          oData.UnitPrice = G_objService.SB_MyVal(CtlGridEdit1.CellData(iCnt, CtlGridEdit1.CvtColNameToIdx("UnitPrice")))
        End If

        ' Each qualifying row is saved with its own call.
        oData.SaveToDB()

      End If
    Next
  End Sub


End Class
