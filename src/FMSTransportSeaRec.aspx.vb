' Edits one sea-transport truck bill held in oTruck. On the first GET, a positive MainKey loads
' that bill into the controls through ShowFrObj; otherwise a blank bill is shown with a new code,
' the current time and the current employee. Every request, postbacks included, re-reads the three
' key values from the query string, configures the company selectors, may lock the form by user
' group, and rebuilds the container summary. Saving runs BtnSave, then DoSave, then SaveToObj,
' then SaveToDB, and replies with a script that closes the dialog. Page_Load runs before the click
' handler, so DoSave always sees keys and a service that are already set.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase.SysVariables

Public Class FMSTransportSeaRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' The bill object that ShowFrObj, SaveToObj and DoSave all use. SetService must be called on
    ''' it before LoadFromDB or SaveToDB, which Page_Load and DoSave both do.
    ''' </summary>
    Public oTruck As New AWFMSMain.SvcTruckBill
    ''' <summary>
    ''' The house bill object used only by SetDefault. It is given the service there before it is
    ''' loaded.
    ''' </summary>
    Private oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' The truck bill ID taken from the MainKey query value. A value above zero makes the page edit
    ''' that bill; any other value makes it create a new one.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' The house bill ID from the query string. A newly created truck bill is linked to it in
    ''' DoSave, and SetDefault loads defaults with it.
    ''' </summary>
    Public lHBillID As Integer
    Public ISKC As Integer
    ''' <summary>
    ''' Taken from the query string on each request. On the first load of an existing bill it is
    ''' replaced with the bill's own OrderBillID. DoSave writes it only into new bills.
    ''' </summary>
    Private lOrderBillID As Integer
#Region " Web Form Designer Generated Code "

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtTruckBillCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtMasterCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctStatusTruckFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCargoType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTransportType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTruckCarType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtRetCompanyNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtDRcode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCusBLCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtBLCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctAirSeaType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctImExType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtTruckCompanyNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtTrkCustomerNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTruckCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckDriverName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckCompanyTel As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckCompanyFax As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckCompanyEmail As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtGettingAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtSendingAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtLoadCompanyNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTrkLinkMan As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTrkTel As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtProcessFrmDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtProcessToDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtTrkResultDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctUnloadingType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtAllContainerChar As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmTrkWeightCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTrkQtyCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTrkVolumnCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmOilCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtCargoAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLoadingAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkTel2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkFax2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtReturnAddress As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkMail2 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtSendCompanyNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtReturnCompanyNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLinkManNo3 As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtLinkTel3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkFax3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLinkMail3 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDisPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtDisDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtLoadBegDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtActDepDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctOverFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtTrkOPNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtOverDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtTrkSendName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlText28 As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTrkResultDoc As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnPrint As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    ''' <summary>
    ''' The only button with a server-side handler in this class. Its ServerClick runs DoSave.
    ''' </summary>
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub
#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim adoRs As ADODB.Recordset


        ' These keys are read again on every request, because the fields are not kept between
        ' postbacks. A postback posted to a URL without them behaves like a new bill.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        oTruck.SetService(G_objService)
        oHBL.SetService(G_objService)
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oTruck.LoadFromDB(lMainKey) Then
                    ' A bill in quoting status 3 is shown read-only. The lock is applied only on
                    ' the first GET here, while the group check further down applies on every
                    ' request.
                    If oTruck.StatusTruckFlag = AWFMSMainBase.LgcConst.TruckStatusConst.TK_STATUS_QUOTING_3 Then
                        PageLockForm()
                    End If
                    ' The stored order link wins over the query value for a bill that already
                    ' exists.
                    lOrderBillID = oTruck.OrderBillID
                    ShowFrObj()
                Else
                    ' On a failed load the message is HTML-encoded before writing and the controls
                    ' stay empty. A later save would then fail to reload as well.
                    m_strErrorMsg = "Load Data Error!" & oTruck.ErrorMessage
                    Response.Write(System.Web.HttpUtility.HtmlEncode(oTruck.ErrorMessage))
                End If
            Else
                ' ShowFrObj runs first with the freshly constructed object, and the generated
                ' code, date and maker are written afterwards. Reversing the order would overwrite
                ' them with the object's empty values.
                ShowFrObj()
                txtTruckBillCode.Value = oTruck.MakeTruckCode

                dtMakingDate.Value = Now
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(AWSysBase.LgcConst.SysParaConst.Sys_EmployeeNO)
            End If
        End If
        ' These selector parameters and the address filter are set on every request, postbacks
        ' included.
        mtTrkCustomerNo.SelPara = "TrkCustomerNo"
        mtSendCompanyNo.SelPara = "SendCompanyNo"
        mtLoadCompanyNo.SelPara = "LoadCompanyNo"
        mtReturnCompanyNo.SelPara = "ReturnCompanyNo"
        ' Limits the load-company picker to addresses of the chosen customer. Single quotes are
        ' doubled so the value stays inside the SQL literal, for example O'Neil becomes O''Neil.
        mtLoadCompanyNo.AttSQL = " And TsObjAddress.ObjectNo='" + Replace(mtTrkCustomerNo.Value, "'", "''") + "'"

        PrvCheck()
        Dim strsql As String

        ' Finds the current employee's user group. The employee number is quote-doubled the same
        ' way as the filter above.
        strsql = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" + Replace(G_objService.LG_GetParaStr(AWSysBase.LgcConst.SysParaConst.Sys_EmployeeNO), "'", "''") + "' "

        adoRs = G_objService.DB_ExecSelectSQL(strsql, False)
        If Not adoRs.EOF Then
            ' Only the first returned row is checked. Membership in either of these two group
            ' numbers locks the form.
            If G_objService.SB_MyVal(adoRs.Fields("UserGroupNo").Value) = 38 Or G_objService.SB_MyVal(adoRs.Fields("UserGroupNo").Value) = 61 Then
                PageLockForm()
            End If
        End If

        '总箱数
        Dim sCon As String = "select ContainerTypeNo,COUNT(ContainerTypeNo) as Quantity from SvcConBill where TruckBillID=" & lMainKey & " group by ContainerTypeNo"
        ' Groups this bill's containers by type. lMainKey is an Integer, so it is concatenated
        ' straight into the SQL.
        Dim dtCon As DataTable = Nothing
        dtCon = G_objService.DB_ExecSelectSQLTable(sCon, False)
        ' Rows.Count > 0 guarantees that ERstr ends with a comma, so Length - 1 is at least 0 and
        ' trimming that last comma is valid.
        If dtCon.Rows.Count > 0 Then
            Dim ERstr As String = ""
            For ierow As Integer = 0 To dtCon.Rows.Count - 1
                ' For example, rows (20GP, 2) and (40HQ, 1) build "20GPX2,40HQX1,", and Left then
                ' drops the final comma. The field is rebuilt on every request, and SaveToObj
                ' never reads it.
                ERstr += G_objService.SB_MyTrim(dtCon.Rows(ierow).Item("ContainerTypeNo")) & "X" & G_objService.SB_MyVal(dtCon.Rows(ierow).Item("Quantity")) & ","
            Next
            txtAllContainerChar.Value = Microsoft.VisualBasic.Left(ERstr, ERstr.Length - 1)
        End If
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' The existing-bill and new-bill paths differ in setup, but both end in SaveToDB. Failures
    ''' only set m_strErrorMsg. Success writes an alert whose text is JavaScript-encoded so a quote
    ''' in the message cannot break the string.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oTruck.SetService(G_objService)

            ' The bill is reloaded from the database before the controls are copied over it. Any
            ' property that SaveToObj does not assign keeps its stored value. If the reload fails,
            ' nothing is saved and no message is set.
            If oTruck.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                ' Applied after SaveToObj, so the stamp overrides whatever the LatestPersonNo and
                ' LatestDate controls held.
                oTruck.LatestPersonNo = G_objService.LG_GetParaStr(AWSysBase.LgcConst.SysParaConst.Sys_EmployeeNO)
                oTruck.LatestDate = Now

                If Not oTruck.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
                Else
                    ' Here the close call is G_DialogClose(1), while the new-bill path calls
                    ' parent.G_DialogClose(1).
                    Response.Write("<script>alert('Save Successfully!" & System.Web.HttpUtility.JavaScriptStringEncode(oTruck.ErrorMessage) & "');G_DialogClose(1);" & "</script>")
                End If
            End If
        Else
            oTruck.SetService(G_objService)
            ' Resets the shared object so values from an earlier load cannot leak into the new
            ' record before the control values are copied in.
            oTruck.ClearData(False)
            oTruck.ObjStatus = 0
            Call SaveToObj()
            ' The operation type and whole type are fixed for this page and set after SaveToObj,
            ' because the form has no controls for them.
            oTruck.TrkOpType = Global.AWFMSMainBase.LgcConst.TrkOpTypeConst.TK_OPTYPE_SEA_4
            oTruck.TruckWholeType = Global.AWFMSMainBase.LgcConst.TruckWholeTypeConst.SeaWholeType_7
            oTruck.OrderBillID = lOrderBillID
            oTruck.HBillID = lHBillID
            ' A fresh code is generated at save time, replacing the one shown on first load, and
            ' it is also written back to the visible field. The object's TruckBillCode was already
            ' copied from the old field value by SaveToObj.
            txtTruckBillCode.Value = oTruck.MakeTruckCode

            If Not oTruck.SaveToDB() Then
                m_strErrorMsg = "Save Data Error!" & oTruck.ErrorMessage
            Else
                Response.Write("<script>alert('Save Successfully!" & System.Web.HttpUtility.JavaScriptStringEncode(oTruck.ErrorMessage) & "'); parent.G_DialogClose(1);" & "</script>")
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies the bill into the controls field by field. SaveToObj is its exact reverse over the
    ''' same properties, so a new property must be added to both. Controls such as txtBLCode,
    ''' txtTruckCode or nmOilCount are neither filled nor read by the pair.
    ''' </summary>
    Private Sub ShowFrObj()
        txtTruckBillCode.Value = oTruck.TruckBillCode
        ctStatusTruckFlag.Value = oTruck.StatusTruckFlag
        ctTransportType.Value = oTruck.TransportType
        mtMakingPersonNo.Value = oTruck.MakingPersonNo
        dtMakingDate.Value = oTruck.MakingDate
        mtLatestPersonNo.Value = oTruck.LatestPersonNo
        dtLatestDate.Value = oTruck.LatestDate
        mtTrkCustomerNo.Value = oTruck.TrkCustomerNo
        mtDisPersonNo.Value = oTruck.DisPersonNo
        dtDisDate.Value = oTruck.DisDate
        dtProcessFrmDate.Value = oTruck.ProcessFrmDate
        dtProcessToDate.Value = oTruck.ProcessToDate
        ctOverFlag.Value = oTruck.OverFlag
        dtOverDate.Value = oTruck.OverDate
        nmTrkQtyCount.Value = oTruck.TrkQtyCount
        nmTrkWeightCount.Value = oTruck.TrkWeightCount
        nmTrkVolumnCount.Value = oTruck.TrkVolumnCount
        txtTrkTel.Value = oTruck.TrkTel
        txtTrkLinkMan.Value = oTruck.TrkLinkMan
        mtTrkOPNo.Value = oTruck.TrkOPNo
        dtLoadBegDate.Value = oTruck.LoadBegDate
        txtTrkSendName.Value = oTruck.TrkSendName
        txtTrkResultDoc.Value = oTruck.TrkResultDoc
        txtTruckNote.Value = oTruck.TruckNote

        dtActDepDate.Value = oTruck.ActDepDate
        txtLinkTel2.Value = oTruck.LinkTel2
        txtLoadingAddress.Value = oTruck.LoadingAddress
        txtLinkFax2.Value = oTruck.LinkFax2
        txtLinkMail2.Value = oTruck.LinkMail2
        mtSendCompanyNo.Value = oTruck.SendCompanyNo
        mtLinkManNo3.Value = oTruck.LinkManNo3
        txtLinkTel3.Value = oTruck.LinkTel3
        txtSendingAddress.Value = oTruck.SendingAddress
        txtLinkFax3.Value = oTruck.LinkFax3
        txtLinkMail3.Value = oTruck.LinkMail3
        mtReturnCompanyNo.Value = oTruck.ReturnCompanyNo
        mtLoadCompanyNo.Value = oTruck.LoadCompanyNo
        txtReturnAddress.Value = oTruck.ReturnAddress
        mtTruckCompanyNo.Value = oTruck.TruckCompanyNo
        txtGettingAddress.Value = oTruck.GettingAddress
        dtTrkResultDate.Value = oTruck.TrkResultDate
        ctUnloadingType.Value = oTruck.UnloadingType
        txtCargoAddress.Value = oTruck.CargoAddress
        mtRetCompanyNo.Value = oTruck.RetCompanyNo
        ctTruckCarType.Value = oTruck.TruckCarType


    End Sub
    ''' <summary>
    ''' Copies every bound control back into oTruck. When an existing bill is saved, DoSave then
    ''' overwrites the two Latest properties set here.
    ''' </summary>
    Private Sub SaveToObj()
        oTruck.ReturnCompanyNo = mtReturnCompanyNo.Value
        oTruck.LoadCompanyNo = mtLoadCompanyNo.Value


        oTruck.TruckBillCode = txtTruckBillCode.Value
        oTruck.StatusTruckFlag = ctStatusTruckFlag.Value
        oTruck.TransportType = ctTransportType.Value
        oTruck.MakingPersonNo = mtMakingPersonNo.Value
        oTruck.MakingDate = dtMakingDate.Value
        oTruck.LatestPersonNo = mtLatestPersonNo.Value
        oTruck.LatestDate = dtLatestDate.Value
        oTruck.TrkCustomerNo = mtTrkCustomerNo.Value
        oTruck.DisPersonNo = mtDisPersonNo.Value
        oTruck.DisDate = dtDisDate.Value
        oTruck.ProcessFrmDate = dtProcessFrmDate.Value
        oTruck.ProcessToDate = dtProcessToDate.Value
        oTruck.OverFlag = ctOverFlag.Value
        oTruck.OverDate = dtOverDate.Value
        oTruck.TrkQtyCount = nmTrkQtyCount.Value
        oTruck.TrkWeightCount = nmTrkWeightCount.Value
        oTruck.TrkVolumnCount = nmTrkVolumnCount.Value
        oTruck.TrkTel = txtTrkTel.Value
        oTruck.TrkLinkMan = txtTrkLinkMan.Value
        oTruck.TrkOPNo = mtTrkOPNo.Value
        oTruck.LoadBegDate = dtLoadBegDate.Value
        oTruck.TrkSendName = txtTrkSendName.Value
        oTruck.TrkResultDoc = txtTrkResultDoc.Value
        oTruck.TruckNote = txtTruckNote.Value


        oTruck.ActDepDate = dtActDepDate.Value
        oTruck.LinkTel2 = txtLinkTel2.Value
        oTruck.LoadingAddress = txtLoadingAddress.Value
        oTruck.LinkFax2 = txtLinkFax2.Value
        oTruck.LinkMail2 = txtLinkMail2.Value
        oTruck.SendCompanyNo = mtSendCompanyNo.Value
        oTruck.LinkManNo3 = mtLinkManNo3.Value
        oTruck.LinkTel3 = txtLinkTel3.Value
        oTruck.SendingAddress = txtSendingAddress.Value
        oTruck.LinkFax3 = txtLinkFax3.Value
        oTruck.LinkMail3 = txtLinkMail3.Value
        oTruck.ReturnAddress = txtReturnAddress.Value
        oTruck.TruckCompanyNo = mtTruckCompanyNo.Value
        oTruck.GettingAddress = txtGettingAddress.Value
        oTruck.TrkResultDate = dtTrkResultDate.Value
        oTruck.UnloadingType = ctUnloadingType.Value
        oTruck.CargoAddress = txtCargoAddress.Value
        oTruck.RetCompanyNo = mtRetCompanyNo.Value
        oTruck.TruckCarType = ctTruckCarType.Value
    End Sub
    ''' <summary>
    ''' Counts containers per cargo address across all truck bills of the given house bill and
    ''' stores the list in that house bill's HBLConChar. Bills that share an address are merged. For
    ''' example, address A with 3 containers and B with 1 give "A*3,B*1".
    ''' </summary>
    Private Function sumCon(ByVal lHbillid As Integer)
        Dim sCargoAdd As String = "select SvcTruckBill.CargoAddress,COUNT(SvcConBill.ContainerTypeNo) as lCount from SvcTruckBill inner join SvcConBill on SvcTruckBill.TruckBillID=SvcConBill.TruckBillID"
        sCargoAdd += " where  SvcTruckBill.TruckBillID in (select SvcTruckBill.TruckBillID from SvcHBill inner join SvcTruckBill on SvcHBill.HBillID=SvcTruckBill.HBillID  where SvcHBill.HBillID=" & lHbillid & ")"
        sCargoAdd += " GROUP BY SvcTruckBill.CargoAddress"
        Dim dtCon As DataTable = Nothing
        dtCon = G_objService.DB_ExecSelectSQLTable(sCargoAdd, False)
        ' With no rows the update is skipped, so HBLConChar keeps its previous value.
        If dtCon.Rows.Count > 0 Then
            Dim Cons As String = ""
            For ierow As Integer = 0 To dtCon.Rows.Count - 1
                Cons += G_objService.SB_MyTrim(dtCon.Rows(ierow).Item("CargoAddress").ToString) & "*" & G_objService.SB_MyVal(dtCon.Rows(ierow).Item("lCount")) & ","
            Next
            ' Addresses are free text, so quotes are doubled before they go into the literal. The
            ' integer ID is concatenated directly.
            sCargoAdd = "update SvcHBill set HBLConChar='" & Replace(Microsoft.VisualBasic.Left(Cons, Cons.Length - 1), "'", "''") & "' where HBillID=" & lHbillid
            G_objService.DB_ExecUpdateSQL(sCargoAdd, False)
        End If
    End Function
    Private Sub PrvCheck()

    End Sub

    ''' <summary>
    ''' Fills the customer and the preset quantity, weight and volume from the house bill named by
    ''' lHBillID. If that bill fails to load, the controls are left as they are.
    ''' </summary>
    Private Sub SetDefault()
        oHBL.SetService(G_objService)
        If oHBL.LoadFromDB(lHBillID) Then
            mtTrkCustomerNo.Value = oHBL.Obj_Customer.CustomerNo
            nmTrkQtyCount.Value = oHBL.Obj_HBill.PreQty
            nmTrkWeightCount.Value = oHBL.Obj_HBill.PreWT
            nmTrkVolumnCount.Value = oHBL.Obj_HBill.PreVol
        End If
    End Sub
End Class
