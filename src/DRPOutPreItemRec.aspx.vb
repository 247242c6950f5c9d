' An edit page for one outbound pre-item record, held in oWMSOutPreItem. Page_Load reads the
' record key, express ID and order bill ID from the request. On first render it loads the record
' and copies its fields into the form controls through ShowFrObj. On save, SaveToObj copies the
' controls back into the object, SaveToDB stores it, and CheckTotal then runs. PrvCheck runs on
' every request after loading, and it can lock the form and applies the page permission checks.
Imports Tatium.AWWMSMain
Imports AWSysBase

Partial Public Class DRPOutPreItemRec
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' oWMSOutPreItem is the record that is shown and saved. oWMSOutPreMain is only read in
    ''' PrvCheck, to decide whether the form is locked.
    ''' </summary>
    Public oWMSOutPreItem As WMSOutPreItem = New WMSOutPreItem
    Public oWMSOutPreMain As WMSOutPreMain = New WMSOutPreMain
    ''' <summary>
    ''' -1 means not set. Page_Load overwrites it from the query string on every request.
    ''' </summary>
    Dim lOrderBillID As Integer = -1
    Dim lKey As Integer
    Dim lExpressID As Integer = -1
    ''' <summary>
    ''' Set to 1 at the end of every save click, whether or not the save succeeded.
    ''' </summary>
    Public lOK As Integer = 0


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        oWMSOutPreItem.SetService(G_objService)
        ' A MainKey above zero selects the edit path for an existing record. Otherwise the page
        ' works on a new record.
        lExpressID = G_objService.SB_MyVal(Request("MyID"))
        lKey = G_objService.SB_MyVal(Request("MainKey"))
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))

        If IsPostBack = False Then
            If lKey > 0 Then
                ' If the load fails, the error text is also written straight into the response,
                ' and ShowFrObj is not called.
                If oWMSOutPreItem.LoadFromDB(lKey) Then

                    ShowFrObj()
                    ' An item that already has a positive ready item quantity is shown locked.
                    If oWMSOutPreItem.ReadyItemQty > 0 Then
                        PageLockForm()
                    End If

                Else
                    m_strErrorMsg = "Load Data Error!" + oWMSOutPreItem.ErrorMessage
                    Response.Write(oWMSOutPreItem.ErrorMessage)
                End If

            Else
                ShowFrObj()

            End If
        Else

            ' On postback the stored record is reloaded so that PrvCheck sees its OutPreMainID.
            ' Its stored ExpressID replaces the request value, so BtnNew carries the stored one.
            If lKey > 0 Then
                If oWMSOutPreItem.LoadFromDB(lKey) Then
                    lExpressID = oWMSOutPreItem.ExpressID
                End If
            End If

        End If
        m_lInputChkIdx = 45601
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Keystrokes in the package quantity, quantity per package, item quantity and price fields
        ' call the client function OnCheckAmount.
        nmOutPrePackageQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmOutPreQtyPerPackage.AttEvents = "onkeyup|OnCheckAmount()"
        nmOutPreItemQty.AttEvents = "onkeyup|OnCheckAmount()"
        mtOutPreItemCargoNo.SelPara = "MTMaterialNo"
        nmOutPreItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        ' PrvCheck runs after the record is loaded, so its locking also applies on postback.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' The edit path reloads the stored record before overwriting it from the form. Fields that
        ' SaveToObj does not set keep their stored values.
        If lKey > 0 Then

            If oWMSOutPreItem.LoadFromDB(lKey) Then
                SaveToObj()

                If oWMSOutPreItem.SaveToDB Then
                    ' CheckTotal runs only after SaveToDB reports success.
                    oWMSOutPreItem.CheckTotal(oWMSOutPreItem.OutPreItemID)

                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.SysObjStatusConstants_EditObj
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(oWMSOutPreItem.ObjStatus) + "Save Data Error!" + oWMSOutPreItem.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Save Data But Load Error!" + oWMSOutPreItem.ErrorMessage + "Key=" & lKey
            End If


        Else
            ' The new path reads the IDs from the request again. Each ID is assigned only when it
            ' is positive, which links the new item to the express and the order bill.
            lExpressID = G_objService.SB_MyVal(Request("MyID"))

            If lExpressID > 0 Then
                oWMSOutPreItem.ExpressID = lExpressID

            End If

            lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
            If lOrderBillID > 0 Then
                oWMSOutPreItem.OrderBillID = lOrderBillID

            End If
            SaveToObj()

            If oWMSOutPreItem.SaveToDB Then
                oWMSOutPreItem.CheckTotal(oWMSOutPreItem.OutPreItemID)
            Else
                m_strErrorMsg = "Save Data Error!" + oWMSOutPreItem.ErrorMessage
            End If
        End If
        lOK = 1
    End Sub

    Private Sub ShowFrObj()
        ' ShowFrObj and SaveToObj map the same controls, so a new field needs a line in both.
        ' SaveToObj also sets OutPreItemCargoName, which has no control.
        Me.ctOutPreItemTye.Value = oWMSOutPreItem.OutPreItemTye
        Me.nmOutPreItemQty.Value = oWMSOutPreItem.OutPreItemQty
        Me.nmOutPreItemPri.Value = oWMSOutPreItem.OutPreItemPri
        Me.nmOutPreItemAmount.Value = oWMSOutPreItem.OutPreItemAmount
        Me.mtOutPreItemCargoNo.Value = oWMSOutPreItem.OutPreItemCargoNo
        Me.nmOutPreItemOutQty.Value = oWMSOutPreItem.OutPreItemOutQty
        Me.nmOutPrePackageQty.Value = oWMSOutPreItem.OutPrePackageQty
        Me.nmInStockPkgQty.Value = oWMSOutPreItem.InStockPkgQty
        Me.nmInStockItemQty.Value = oWMSOutPreItem.InStockItemQty
        Me.nmReadyPkgQty.Value = oWMSOutPreItem.ReadyPkgQty
        Me.nmReadyItemQty.Value = oWMSOutPreItem.ReadyItemQty
        Me.nmOutPreQtyPerPackage.Value = oWMSOutPreItem.OutPreQtyPerPackage
        Me.txtOutPreItemColor.Value = oWMSOutPreItem.OutPreItemColor
        Me.txtOutPreItemCode.Value = oWMSOutPreItem.OutPreItemCode

        Me.txtOutPreItemHSCode.Value = oWMSOutPreItem.OutPreItemHSCode
        Me.txtOutPreItemCargoModel.Value = oWMSOutPreItem.OutPreItemCargoModel
        Me.txtOutPreItemDesc.Value = oWMSOutPreItem.OutPreItemDesc
        Me.txtOutPreItemNote.Value = oWMSOutPreItem.OutPreItemNote
        Me.txtOutPreItemStyleNo.Value = oWMSOutPreItem.OutPreItemStyleNo
        Me.txtOutPreItemCodeNo.Value = oWMSOutPreItem.OutPreItemCodeNo
        Me.txtPackageName.Value = oWMSOutPreItem.PackageName
    End Sub

    Private Sub SaveToObj()
        oWMSOutPreItem.OutPreItemTye = Me.ctOutPreItemTye.Value
        oWMSOutPreItem.OutPreItemQty = Me.nmOutPreItemQty.Value
        oWMSOutPreItem.OutPreItemPri = Me.nmOutPreItemPri.Value
        oWMSOutPreItem.OutPreItemAmount = Me.nmOutPreItemAmount.Value
        oWMSOutPreItem.OutPreItemCargoNo = Me.mtOutPreItemCargoNo.Value
        ' The cargo name is looked up in MTMaterial by MaterialNo, with single quotes doubled, so
        ' AB'1 is sent as 'AB''1'. If no row matches, OutPreItemCargoName is left unchanged.
        Dim rd As ADODB.Recordset
        rd = G_objService.DB_ExecSelectSQL("SELECT * FROM MTMaterial where MaterialNo='" + Replace(Me.mtOutPreItemCargoNo.Value, "'", "''") + "' ", False)
        If Not rd.EOF Then
            oWMSOutPreItem.OutPreItemCargoName = G_objService.SB_MyTrim(rd.Fields("MaterialNameC").Value)

        End If
        oWMSOutPreItem.OutPreItemOutQty = Me.nmOutPreItemOutQty.Value
        oWMSOutPreItem.OutPrePackageQty = Me.nmOutPrePackageQty.Value
        oWMSOutPreItem.InStockPkgQty = Me.nmInStockPkgQty.Value
        oWMSOutPreItem.InStockItemQty = Me.nmInStockItemQty.Value
        oWMSOutPreItem.ReadyPkgQty = Me.nmReadyPkgQty.Value
        oWMSOutPreItem.ReadyItemQty = Me.nmReadyItemQty.Value
        oWMSOutPreItem.OutPreQtyPerPackage = Me.nmOutPreQtyPerPackage.Value
        oWMSOutPreItem.OutPreItemColor = Me.txtOutPreItemColor.Value
        oWMSOutPreItem.OutPreItemCode = Me.txtOutPreItemCode.Value

        oWMSOutPreItem.OutPreItemHSCode = Me.txtOutPreItemHSCode.Value
        oWMSOutPreItem.OutPreItemCargoModel = Me.txtOutPreItemCargoModel.Value
        oWMSOutPreItem.OutPreItemDesc = Me.txtOutPreItemDesc.Value
        oWMSOutPreItem.OutPreItemNote = Me.txtOutPreItemNote.Value
        oWMSOutPreItem.OutPreItemStyleNo = Me.txtOutPreItemStyleNo.Value
        oWMSOutPreItem.OutPreItemCodeNo = Me.txtOutPreItemCodeNo.Value
        oWMSOutPreItem.PackageName = Me.txtPackageName.Value

    End Sub

    Private Sub PrvCheck()
        oWMSOutPreMain.SetService(G_objService)
        oWMSOutPreMain.LoadFromDB(oWMSOutPreItem.OutPreMainID)
        Dim lMainID As Integer = oWMSOutPreMain.OutMainID
        ' The form is locked when the parent main record has an OutMainID above zero.
        If lMainID > 0 Then

            PageLockForm()
        End If
        PageChkPrvObject(0, oWMSOutPreItem)
        PageChkPrvForm(0)
    End Sub

    Private Sub BtnNew_ServerClick(sender As Object, e As EventArgs) Handles BtnNew.ServerClick
        ' The current express and order bill IDs are passed on so the next item is created under
        ' the same ones. No MainKey is passed.
        PageAfterSaveInit(-1, "MyID=" + lExpressID.ToString + "&OrderBillID=" + lOrderBillID.ToString, 1)
    End Sub
End Class
