' Shows, creates and edits one custom document record that is held in a SvcOrderCustomDoc object.
' Page_Load reads MainKey and HBillID from the request. On first load, a positive MainKey loads
' the record and ShowFrObj copies it into the form; otherwise a blank record, stamped with the
' current time, is shown. DoSave either reloads the existing record or starts a new one, copies
' the form back with SaveToObj, writes it to the database and, on success, sends the browser back
' to this page with the saved key. ShowFrObj also calls JobNoShow, which looks up the master code
' of the parent bill.
Imports AWFMSMain
Imports AWSysBase
Imports System.Web.UI

Public Class FMSCustomDocRec
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Business object shared by every handler. Page_Load binds it to the service on each request,
    ''' and DoSave binds and clears it again before using it.
    ''' </summary>
    Public oOCD As New AWFMSMain.SvcOrderCustomDoc

    ''' <summary>
    ''' Record key from the MainKey query value. Values above zero mean an existing record; zero or
    ''' below means a new one.
    ''' </summary>
    Public lMainKey As Integer

    ''' <summary>
    ''' Parent bill key from the HBillID query value. It is used for the master code lookup and is
    ''' written onto the record on save.
    ''' </summary>
    Public lHBillID As Int32

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Binding happens before the IsPostBack check, so the object can reach the database on
        ' both first loads and postbacks.
        oOCD.SetService(G_objService)

        'Put user code to initialize the page here
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lHBillID = G_objService.SB_MyVal(Request("HBillID"))



        '如果主键有传进来则显示
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oOCD.LoadFromDB(lMainKey) Then
                    ShowFrObj()

                    ' Only a loaded record gets its code locked, so that code cannot be edited
                    ' after it exists.
                    txtCustomDocCode.Locked = True
                Else
                    m_strErrorMsg = "Load Data Error!" & oOCD.ErrorMessage

                    ' The load error text is written straight into the response as well as kept in
                    ' m_strErrorMsg.
                    Response.Write(oOCD.ErrorMessage)
                End If
            Else
                ' For a new record, the creation stamp and the latest-change stamp both take the
                ' current time and the same parameter 101 value.
                Me.oOCD.MakingDate = Now
                Me.oOCD.MakingPersonNo = G_objService.LG_GetParaStr(101)

                Me.oOCD.LatestDate = Now
                Me.oOCD.LatestPersonNo = G_objService.LG_GetParaStr(101)

                ShowFrObj()


            End If
        Else

        End If

        ' Runs on every request, after the load branch.
        Call PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        Call DoSave()

    End Sub

    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            Call oOCD.SetService(G_objService)

            ' Clearing first means no values from earlier use of the object carry into this save.
            Call oOCD.ClearData() '2017/09/09 清空数据
            oOCD.ObjStatus = SysConst.SysObjStatusConstants.Normal

            ' The record is reloaded so that SaveToObj overwrites stored values instead of filling
            ' an empty object; if the load fails, nothing is saved.
            If (oOCD.LoadFromDB(lMainKey)) Then
                Call SaveToObj()

                If Not (oOCD.SaveToDB()) Then
                    m_strErrorMsg = "Save Data Error!" & oOCD.ErrorMessage
                Else
                    ' GetLeftPart drops the current query string. The script then reopens the page
                    ' with the saved key, so the next request takes Page_Load's load branch.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(System.UriPartial.Path).ToString() + "?MainKey=" + CStr(oOCD.OrderCustomDocID) + "&HBillID=" + CStr(lHBillID) + "';</script>")

                End If
            End If
        Else
            Call oOCD.SetService(G_objService)

            Call oOCD.ClearData() '2017/09/09 清空数据
            ' Marks the object for insert instead of update.
            oOCD.ObjStatus = SysConst.SysObjStatusConstants.New1

            Dim str As String = ""
            str += "DOC"

            ' The code is DOC followed by 14 digits: year, month, day, hour, minute and second.
            str += Format(Now, "yyyyMMddHHmmss")

            oOCD.CustomDocCode = str


            Call SaveToObj()
            oOCD.HBillID = lHBillID


            If Not (oOCD.SaveToDB()) Then
                m_strErrorMsg = "Save Data Error!" & oOCD.ErrorMessage

            Else
                Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(System.UriPartial.Path).ToString() + "?MainKey=" + CStr(oOCD.OrderCustomDocID) + "&HBillID=" + CStr(lHBillID) + "';</script>")
            End If
        End If

    End Function


    Private Sub ShowFrObj()

        ' The master code is filled in before the record's own fields.
        JobNoShow(lHBillID)


        With oOCD

            txtOrderBillID.Value = .OrderBillID


            txtHBillID.Value = .HBillID


            txtCustomDocCode.Value = .CustomDocCode


            mtCustomDocNo.Value = .CustomDocNo


            mtLatestPersonNo.Value = .LatestPersonNo


            dtLatestDate.Value = .LatestDate


            txtPOSONO.Value = .POSONO


            txtUNO.Value = .UNO


            nmTariff.Value = .Tariff


            nmTaxDuty.Value = .TaxDuty


            mtExpressCorp.Value = .ExpressCorp


            txtExpressCode.Value = .ExpressCode


            txtDoc1Note.Value = .Doc1Note


            ctCommitFlag.Value = .CommitFlag


            dtCommitDate.Value = .CommitDate


            mtCommitPersonNo.Value = .CommitPersonNo


            ctReturnFlag.Value = .ReturnFlag


            dtReturnDate.Value = .ReturnDate


            mtReturnPersonNo.Value = .ReturnPersonNo


            ctOverFlag.Value = .OverFlag


            dtOverDate.Value = .OverDate


            mtOverPersonNo.Value = .OverPersonNo


            ctGrantFlag.Value = .GrantFlag


            dtGrantDate.Value = .GrantDate


            mtGrantPersonNo.Value = .GrantPersonNo


            mtMakingPersonNo.Value = .MakingPersonNo


            dtMakingDate.Value = .MakingDate


            txtCusDocNumber.Value = .CusDocNumber


            nmconsumption.Value = .consumption


            nmSpecialtariff.Value = .Specialtariff

        End With

    End Sub

    ''' <summary>
    ''' CustomDocCode is not copied back, so a saved code comes only from DoSave for new records or
    ''' from the database.
    ''' </summary>
    Private Sub SaveToObj()

        With oOCD

            .OrderBillID = txtOrderBillID.Value


            .HBillID = txtHBillID.Value


            .CustomDocNo = mtCustomDocNo.Value


            .LatestPersonNo = mtLatestPersonNo.Value


            .LatestDate = dtLatestDate.Value


            .POSONO = txtPOSONO.Value


            .UNO = txtUNO.Value


            .Tariff = nmTariff.Value


            .TaxDuty = nmTaxDuty.Value


            .ExpressCorp = mtExpressCorp.Value


            .ExpressCode = txtExpressCode.Value


            .Doc1Note = txtDoc1Note.Value


            .CommitFlag = ctCommitFlag.Value


            .CommitDate = dtCommitDate.Value


            .CommitPersonNo = mtCommitPersonNo.Value


            .ReturnFlag = ctReturnFlag.Value


            .ReturnDate = dtReturnDate.Value


            .ReturnPersonNo = mtReturnPersonNo.Value


            .OverFlag = ctOverFlag.Value


            .OverDate = dtOverDate.Value


            .OverPersonNo = mtOverPersonNo.Value


            .GrantFlag = ctGrantFlag.Value


            .GrantDate = dtGrantDate.Value


            .GrantPersonNo = mtGrantPersonNo.Value


            ' Overrides the txtHBillID value set above, so the request's HBillID is the one
            ' stored.
            .HBillID = lHBillID

            .MakingPersonNo = mtMakingPersonNo.Value


            .MakingDate = dtMakingDate.Value


            .CusDocNumber = txtCusDocNumber.Value


            .consumption = nmconsumption.Value


            .Specialtariff = nmSpecialtariff.Value

        End With

    End Sub

    Private Sub PrvCheck()

    End Sub


    Public Function JobNoShow(ByVal lHBillID As Int32) As Int32
        Dim sSQL As String

        ' lHBillID is an Int32, so the concatenated value is always a number.
        sSQL = "select MasterCode from SvcHBill where HBillID=" & lHBillID

        Dim dt As Data.DataTable = G_objService.DB_ExecSelectSQLTable(sSQL, False)

        ' A missing table or an empty result leaves txtMasterCode unchanged.
        If dt Is Nothing Then

        Else
            If dt.Rows.Count > 0 Then
                Dim dr As Data.DataRow = dt.Rows(0)
                ' Only the first row is used when several match.
                Dim IMasterCode As Int32 = CInt(G_objService.SB_MyVal(dr("MasterCode")))

                txtMasterCode.Value = IMasterCode
            Else

            End If
        End If
        Return JobNoShow
    End Function

End Class
