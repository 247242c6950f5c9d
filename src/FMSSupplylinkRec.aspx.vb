' This web form shows and edits one customer order record of the supply-link kind, held in the
' page-level oOMSCus object. On a first load with a positive MainKey it loads that record and
' copies it to the controls through ShowFrObj. Without a key it fills in defaults for a new order
' instead. Saving copies the controls back through SaveToObj, then either updates the reloaded
' record or adds a new one after a PO-number check. Every request also sets selector and tab
' parameters, runs the privilege check and locks the form for users in group 38.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports AWSysBase
Imports AWWebSvrCtl
Imports AWFMSMainBase
Partial Public Class FMSSupplylinkRec
    Inherits SysPageBase
    ''' <summary>
    ''' A new instance is made for each request, so every handler calls SetService on it again
    ''' before loading or saving.
    ''' </summary>
    Public oOMSCus As New AWFMSMain.OMSCusOrder
    ''' <summary>
    ''' This is read from the MainKey request value on every load. A value above zero means an
    ''' existing order, and anything else is handled as a new one.
    ''' </summary>
    Public lMainKey As Integer

    '注: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要使用代码编辑器修改
        '此调用是 Web 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oOMSCus.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            If lMainKey > 0 Then
                ' The PO number is locked in both branches, so it cannot be edited once a key is
                ' given, even if loading fails.
                If oOMSCus.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                    txtPOSONO.Locked = True
                Else
                    m_strErrorMsg = "Load Data Error!" & oOMSCus.ErrorMessage
                    txtPOSONO.Locked = True
                    Response.Write(oOMSCus.ErrorMessage)
                End If
            Else
                ''初始赋值
                oOMSCus.CustomNo = G_objService.LG_GetParaStr(101)  '新增单据的制单人就是委托方
                oOMSCus.SupplyType = 1  '新增单据供应链单据
                oOMSCus.MakingDate = Date.Now
                oOMSCus.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOMSCus.DepNo = G_objService.LG_GetParaStr(100)  ''先赋予登录部门，然后根据员工的所属部门修改
                ShowFrObj()
            End If
        Else

        End If

        ' These are the parameter names handed to the selector controls. They are set on every
        ' request, including postbacks.
        mtCustomerNo.SelPara = "CustomerNo"
        mtSupplyNo.SelPara = "SupplyNo"
        mtContactorNo.SelPara = "ContactorNo"
        mtContactor1.SelPara = "Contactor1"

        CtlTabExt1.FormPageIndex = 70001
        ' On a postback the freshly created oOMSCus has not been loaded, so the key from the
        ' request is used instead of OMSOrderID.
        If IsPostBack AndAlso lMainKey > 0 Then
            CtlTabExt1.TabPara(0) = CStr(lMainKey)
        Else
            CtlTabExt1.TabPara(0) = CStr(oOMSCus.OMSOrderID)
        End If

        ' This index is assigned before PrvCheck runs on each load.
        m_lInputChkIdx = 5003
        PrvCheck()

        Dim strSqlA As String
        Dim rcdA As ADODB.Recordset

        ' Single quotes in the logged-in employee number are doubled so the value stays one SQL
        ' string literal. Only the first returned row is examined.
        strSqlA = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(CStr(G_objService.LG_GetParaStr(101)), "'", "''") & "' "
        rcdA = G_objService.DB_ExecSelectSQL(strSqlA, False)
        If Not rcdA.EOF Then
            ' Users whose group number is 38 get the whole form locked through PageLockForm.
            If G_objService.SB_MyVal(rcdA.Fields("UserGroupNo").Value) = 38 Then
                Me.PageLockForm()
            End If
        End If
        ' The recordset is closed whether or not a row was found.
        rcdA.Close()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub

    Private Sub BtnLoadOMS_ServerClick(sender As Object, e As EventArgs) Handles BtnLoadOMS.ServerClick
        OnLoadOMS()
    End Sub

    ''' <summary>
    ''' This only acts for an existing order. If LoadOMS succeeds, lSupplyID is put into the URL of
    ''' the booking page, which opens in a new window sized to the screen.
    ''' </summary>
    Private Function OnLoadOMS() As Boolean
        Dim lSupplyID As Integer

        If lMainKey > 0 Then
            oOMSCus.SetService(G_objService)
            If oOMSCus.LoadOMS(lMainKey, lSupplyID) Then
                Response.Write("<script>window.open('../CargoFMS/OMSBokingRec.aspx?MainKey=" & lSupplyID & "','','left=0,top=0,width='+(screen.availWidth+8)+',height='+(screen.availHeight+8)+',toolbar=2,location=2,directories=2,status=2,menubar=2,scrollbars=2,resizable=2,copyhistory=2');</script>")

            End If

        End If

    End Function

    Private Function DoSave() As Boolean
        Dim lOMSOrder As Integer

        ' For an update the record is reloaded from the database first, so fields not on the form
        ' keep their stored values and SaveToObj overwrites only the shown ones.
        If lMainKey > 0 Then
            oOMSCus.SetService(G_objService)
            oOMSCus.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysObjStatusNew
            If oOMSCus.LoadFromDB(lMainKey) Then
                SaveToObj()
                ' These are set after SaveToObj, so they replace whatever the form held for the
                ' last change date and person.
                oOMSCus.LatestDate = Date.Now
                oOMSCus.LatestPersonNo = G_objService.LG_GetParaStr(101)

                If oOMSCus.SaveToDB Then
                    ' PageAfterSaveInit gets the saved order id, which for an add is the id
                    ' produced by SaveToDB.
                    PageAfterSaveInit(CStr(oOMSCus.OMSOrderID), "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & oOMSCus.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oOMSCus.ErrorMessage
            End If

        Else
            oOMSCus.SetService(G_objService)
            ' The object is cleared before the add path fills it, so no leftover values go into
            ' the new record.
            oOMSCus.ClearData(False)
            oOMSCus.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysObjStatusAdd
            SaveToObj()
            ' A false result from POISrepeat stops the save. Its message is shown in a browser
            ' alert, and JavaScriptStringEncode keeps quotes in it from breaking the script.
            If Not oOMSCus.POISrepeat(oOMSCus.POSONO) Then
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(CStr(oOMSCus.ErrorMessage)) & "');</script>")
                Return False
            End If

            If Not oOMSCus.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" & oOMSCus.ErrorMessage
            Else
                PageAfterSaveInit(CStr(oOMSCus.OMSOrderID), "", 0)

            End If

        End If


    End Function


    ''' <summary>
    ''' This is the mirror of SaveToObj. A field added to or removed from one must be changed in the
    ''' other, or it will not round-trip.
    ''' </summary>
    Private Sub ShowFrObj()

        txtPOSONO.Value = oOMSCus.POSONO
        mtMakingPersonNo.Value = oOMSCus.MakingPersonNo
        dtMakingDate.Value = oOMSCus.MakingDate
        mtCustomerNo.Value = oOMSCus.CustomerNo

        txtContactor.Value = oOMSCus.Contactor
        txtTel.Value = oOMSCus.Tel
        txtFAX.Value = oOMSCus.FAX
        txtMail.Value = oOMSCus.Mail

        dtPayDate.Value = oOMSCus.PayDate
        dtExpDevDate.Value = oOMSCus.ExpDevDate
        dtActDevDate.Value = oOMSCus.ActDevDate
        ctPaymentType.Value = oOMSCus.PaymentType
        ctGoodsType.Value = oOMSCus.GoodsType
        txtShpAddress.Value = oOMSCus.ShpAddress
        ctCargoType.Value = oOMSCus.CargoType
        txtContractCode.Value = oOMSCus.ContractCode
        mtSalesNo.Value = oOMSCus.SalesNo
        mtDepNo.Value = oOMSCus.DepNo
        txtRemarks.Value = oOMSCus.Remarks

        nmTolPakQty.Value = oOMSCus.TolPakQty
        nmTolWeight.Value = oOMSCus.TolWeight
        nmTolGoodsQty.Value = oOMSCus.TolGoodsQty
        nmTolAmount.Value = oOMSCus.TolAmount

        dtLatestDate.Value = oOMSCus.LatestDate
        mtLatestPersonNo.Value = oOMSCus.LatestPersonNo

        mtContactorNo.Value = oOMSCus.ContactorNo
        mtCustomNo.Value = oOMSCus.CustomNo
        mtSupplyNo.Value = oOMSCus.SupplyNo
        mtContactor1.Value = oOMSCus.Contactor1
        txtTel1.Value = oOMSCus.Tel1
        txtFax1.Value = oOMSCus.Fax1
        txtMail1.Value = oOMSCus.Mail1
        txtDelivAddress.Value = oOMSCus.DelivAddress
        mtDelivAgentNo.Value = oOMSCus.DelivAgentNo

        ctSupplyType.Value = oOMSCus.SupplyType


    End Sub
    Private Sub SaveToObj()
        oOMSCus.POSONO = txtPOSONO.Value
        oOMSCus.MakingPersonNo = mtMakingPersonNo.Value
        oOMSCus.MakingDate = dtMakingDate.Value
        oOMSCus.CustomerNo = mtCustomerNo.Value
        oOMSCus.Contactor = txtContactor.Value
        oOMSCus.Tel = txtTel.Value
        oOMSCus.FAX = txtFAX.Value
        oOMSCus.Mail = txtMail.Value

        oOMSCus.PayDate = dtPayDate.Value
        oOMSCus.ExpDevDate = dtExpDevDate.Value
        oOMSCus.ActDevDate = dtActDevDate.Value
        oOMSCus.PaymentType = ctPaymentType.Value
        oOMSCus.GoodsType = ctGoodsType.Value
        oOMSCus.ShpAddress = txtShpAddress.Value
        oOMSCus.CargoType = ctCargoType.Value
        ' A blank contract code falls back to the PO number. For example, an empty contract box
        ' with PO "A1" stores ContractCode "A1".
        If txtContractCode.Value <> "" Then
            oOMSCus.ContractCode = txtContractCode.Value
        Else
            oOMSCus.ContractCode = txtPOSONO.Value
        End If

        oOMSCus.SalesNo = mtSalesNo.Value
        oOMSCus.DepNo = mtDepNo.Value
        oOMSCus.Remarks = txtRemarks.Value

        oOMSCus.TolPakQty = nmTolPakQty.Value
        oOMSCus.TolWeight = nmTolWeight.Value
        oOMSCus.TolGoodsQty = nmTolGoodsQty.Value
        oOMSCus.TolAmount = nmTolAmount.Value

        ' On the add path these form values are saved as they are. On the update path DoSave
        ' overwrites them afterwards.
        oOMSCus.LatestDate = dtLatestDate.Value
        oOMSCus.LatestPersonNo = mtLatestPersonNo.Value

        oOMSCus.ContactorNo = mtContactorNo.Value
        oOMSCus.CustomNo = mtCustomNo.Value
        oOMSCus.SupplyNo = mtSupplyNo.Value
        oOMSCus.Contactor1 = mtContactor1.Value
        oOMSCus.Tel1 = txtTel1.Value
        oOMSCus.Fax1 = txtFax1.Value
        oOMSCus.Mail1 = txtMail1.Value
        oOMSCus.DelivAddress = txtDelivAddress.Value
        oOMSCus.DelivAgentNo = mtDelivAgentNo.Value

        oOMSCus.SupplyType = ctSupplyType.Value


    End Sub


    ''' <summary>
    ''' This uses the same page index, 70001, as the tab control's FormPageIndex in Page_Load.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(70001, oOMSCus)

    End Sub

End Class
