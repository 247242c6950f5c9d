Imports AWWebSvrCtl
Imports AWWMSMain
Imports ObneNia.modGlobal

Public Class HandleTest
    Inherits SysPageBase
    Public strUID As String = ""
    Public oInMain As New Tatium.AWWMSMain.WMSInMain
    Public lLoginType As Integer = 0
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Fixed user and record key 328 take the place of request data, so every call shows the
        ' same inbound record.
        strUID = "testuser"
        m_lKeyID = 328
        ' The login type decides the link style below: 10 navigates window.location to a path that
        ' carries the call text, and any other type calls the script object directly.
        lLoginType = modGlobal.GetLoginType(G_objService, strUID)
        ' SetService must come before LoadFromDB.
        oInMain.SetService(G_objService)
        ' On failure the error text is written out but the page goes on building the list column
        ' and tab.
        If oInMain.LoadFromDB(m_lKeyID) Then
            ShowFrObj()
            ' Limits the list to items whose InMainID equals the loaded key.
            Ctllistview1.AttSQL = " and  WMSInItem.InMainID='" & m_lKeyID & "' "
        Else
            m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
            Response.Write(oInMain.ErrorMessage)
        End If
        Dim strImgUrl As String
        ' Per-row script: it defines strPara with a MethodPara XML of InItemID and InMainID, then
        ' sets l and la from column 2; a 0 there gives l=5 and la=1, and a 1 gives l=4 and la=0.
        Dim strPara As String = "strPara@COL(0)@='<MethodPara><InItemID Value=""@COL(0)@"" /><InMainID Value=""@COL(1)@"" /></MethodPara>';if(@COL(2)@==0)l@COL(0)@=5;if(@COL(2)@==1)l@COL(0)@=4;if(@COL(2)@==0)la@COL(0)@=1;if(@COL(2)@==1)la@COL(0)@=0;"
        ' Stays empty, so only strPara reaches the image column.
        Dim strHref As String = ""
        If lLoginType = 10 Then
            strImgUrl = """javascript:window.location=""/CargoWebAgent.AndroidShowBarCode(""+ l@COL(0)@ +"",1,""+ la@COL(0)@ +"","" + strPara@COL(0)@ + "")"""
        Else
            'On Web
            strImgUrl = "javascript:CargoWebAgent.AndroidShowBarCode(l@COL(0)@,1,la@COL(0)@,strPara@COL(0)@)"
        End If

        Ctllistview1.ImageColAdd(10, "../SysBase/Images/WareHouse/InsertBarCode.png", strImgUrl, "添加条形码", strPara + strHref, "_blank")
        G_objService.Sys_WriteDebug(strImgUrl, strPara)
        CtlTabExt1.FormPageIndex = 11020
        ' The first tab parameter carries the record key.
        CtlTabExt1.TabPara(0) = m_lKeyID
    End Sub
    Public Sub SetDataByCustomer(ByVal lInMainID As Int32)

    End Sub
    ''' <summary>
    ''' Copies the loaded record into the form controls; it is only meaningful after LoadFromDB
    ''' succeeds.
    ''' </summary>
    Private Sub ShowFrObj()
        txtInMainCode.Value = oInMain.InMainCode
        dtInMainDate.Value = oInMain.InMainDate
        mtInPersonNo.Value = oInMain.InPersonNo
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtInCustomerNo.Value = oInMain.InCustomerNo
        mtCustomerContactor.Value = oInMain.CustomerContactor
        txtCustomerTel.Value = oInMain.CustomerTel
        txtCustomerCode.Value = oInMain.CustomerCode
        txtTransportCode.Value = oInMain.TransportCode
        txtInMainOrder.Value = oInMain.InMainOrder
        txtInBarCode.Value = oInMain.InBarCode
    End Sub
End Class
