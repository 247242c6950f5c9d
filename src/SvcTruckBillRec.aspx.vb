Imports AWSysBase.SysConst
Imports AWSysBase.TypeDefine
Imports AWWebSvrCtl.SpecServerCtl
Imports AWWebSvrCtl.CustomControls
Imports AWWebSvrCtl.sysFunctions
Imports AWFMSMain

''' <summary>
''' Edit page for one trucking order record. A positive m_lKeyID means an existing order. Otherwise
''' the page starts a new one.
''' </summary>
Public Class SvcTruckBillRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Each data control below is paired with one SvcTruckBill property, copied out in ShowFrObj
    ''' and copied back in SaveToObj. A new field needs a line in both methods. Without the
    ''' SaveToObj line, edits to it are dropped on save. Without the ShowFrObj line, the control
    ''' opens empty for an existing order.
    ''' </summary>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtTruckBillCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtTruckCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtArrangePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtArrangeDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctStatusTruckFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtGettingAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLoadingAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtSendingAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtClassNo As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTrkLinkMan As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTrkTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTrkFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtProcessFrmDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtProcessToDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtTkContainerChar As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTkContainerCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTkSealCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckFeeNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtProcessNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtArrangeTime As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtProcessFrmTime As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtProcessToTime As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtOverTime As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtGetCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLoadCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSendCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtRetCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtReturnAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLoadContactor As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLoadTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtLoadFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtSendContactor As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtSendTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtSendFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRetContactor As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRetTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtRetFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtGetBegDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtLoadBegDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtSendBegDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtRetBegDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtTruckCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctFullEmptyFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCarType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmDistantCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmOilCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtTruckLoadNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtTruckDestNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmTrkQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmCarQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmBadQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtSendAddressNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLoadingProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLoadingCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtLoadingAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtLoadingDestination As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDeliveryProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDeliveryCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDeliveryAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtDeliveryDestination As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmTrkWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmTrkVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctTruckBillType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ct As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents Ctlconst1 As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTransferResult As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtTrkResultPerSon As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtTrkResultDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmFeeWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtTrkResultNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnCommit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' CtlTabExt1 gets the order key through TabPara(0) on every request in Page_Load, so the tabs
    ''' follow the same key as the form.
    ''' </summary>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt


    ''' <summary>
    ''' A new SvcTruckBill is created for every request, so it holds no data on a postback until
    ''' something loads it again.
    ''' </summary>
    Dim oSvcTruckBill As New SvcTruckBill()
    ''' <summary>
    ''' Page_Load attaches the service on every request. Only on the first request does it also fill
    ''' the controls, either from the stored order or from a newly stamped one. After that, on every
    ''' request, it sets up the tabs, labels the save button and runs PrvCheck. On a postback the
    ''' object is never loaded here. So PrvCheck on a postback sees a SvcTruckBill that has only its
    ''' service set, not the stored order. Moving PrvCheck or adding a load here would change what
    ''' the privilege check is given.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The service must be attached before any load or save. Page_Load runs before
        ' BtnSave_ServerClick, so the save handler depends on this line.
        oSvcTruckBill.SetService(G_objService)


        ' ShowFrObj runs only inside this branch. On a postback the controls are not refilled from
        ' the object, so what they hold from the post is what SaveToObj later reads.
        If Not IsPostBack Then
            ' A key of zero or less means a new order, so nothing is read from the database.
            If m_lKeyID > 0 Then
                '新建的时候不加载数据,避免: 可能用户在新建之前已经打开过一张单据,读取的时候串号在从这里传了过来,出现过这种现象

                'Do Init load
                If oSvcTruckBill.LoadFromDB(m_lKeyID) Then

                    ' ShowFrObj copies every mapped property into its control, so it is called
                    ' only once LoadFromDB has returned True and the object holds the stored
                    ' order.
                    ShowFrObj()
                Else
                    ' ShowFrObj is skipped on failure, so the controls stay unfilled. The error
                    ' text is kept in m_strErrorMsg and also written straight into the response.
                    m_strErrorMsg = "Load Data Error!" + oSvcTruckBill.ErrorMessage
                    Response.Write(oSvcTruckBill.ErrorMessage)

                End If
            Else
                ' A new order is stamped with the current time and parameter 101 of the service
                ' before it is first shown.
                oSvcTruckBill.MakingDate = Now
                ' These two stamped values reach the database only through the controls. ShowFrObj
                ' puts them into mtMakingPersonNo and dtMakingDate, and on save SaveToObj reads
                ' them back. If the user changes either control, the changed value is the one
                ' saved, not the stamp.
                oSvcTruckBill.MakingPersonNo = G_objService.LG_GetParaStr(101)

                ' Apart from MakingDate and MakingPersonNo, every property here still has the
                ' value of a freshly constructed SvcTruckBill, so the other controls show those
                ' starting values.
                ShowFrObj()
            End If


        Else
        End If
        ' This is set on every request, postbacks included, right before the key is handed to the
        ' tabs.
        CtlTabExt1.FormPageIndex = -1

        ' This runs on every request and passes the key to the tabs as a string. A new order
        ' passes "0" or less.
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)

        ' Captions are looked up by id on every request, so the save button is labelled again
        ' after each postback.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        ' The tooltip uses caption id 7004009, which is separate from the label id 7004008. The
        ' two texts are looked up on their own and can differ.
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)


        ' Privileges are applied last, on every request, against the object in its current state.
        PrvCheck()
    End Sub
 

    ''' <summary>
    ''' BtnSave_ServerClick handles both cases. For an existing order it reloads, lays the form
    ''' values over the loaded data and saves. For a new order it lays the form values over a fresh
    ''' object, saves, and passes the new id to PageAfterSaveInit. Every failure ends with text in
    ''' m_strErrorMsg and nothing else. The controls are not refilled afterwards, so the page shows
    ''' the posted values again. It runs after Page_Load, so the service is already attached and
    ''' PrvCheck has already run against the unloaded object.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.ServerClick
        ' This is the same key test as in Page_Load. For example, a key of 57 takes the update
        ' branch, while 0 or -1 takes the insert branch.
        If m_lKeyID > 0 Then
            ' The object is new on this request, so it must be reloaded before the form values go
            ' in. Otherwise the save would write an object holding only form values over the
            ' stored order. If the load fails, nothing is saved.
            If oSvcTruckBill.LoadFromDB(m_lKeyID) Then
                ' SaveToObj overwrites every mapped property, so after this call only properties
                ' it never sets keep their loaded values, such as TruckBillID and ObjStatus. That
                ' is how the update reaches the stored order and not a new record.
                SaveToObj()


                ' Success is decided by the Boolean returned from SaveToDBTMS alone. ErrorMessage
                ' and ObjStatus are read only when it returns False.
                If oSvcTruckBill.SaveToDBTMS() Then
                    ' After a successful update, the view state marks the object status as normal.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SysNormalOnly
                Else
                    ' The object status is written as its integer value so a failed save can be
                    ' traced.
                    m_strErrorMsg = "objStatus=" + Convert.ToString(CInt(oSvcTruckBill.ObjStatus)) + "Save Data Error!" + oSvcTruckBill.ErrorMessage
                End If
            Else
                '程序错误,出现过存盘冲掉原先数据的现象,绝不能出现
                m_strErrorMsg = "Save Data But Load Error!" + oSvcTruckBill.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If

        Else
            ' This is a new order, so nothing is loaded and the object holds only the stamped
            ' fields and the form values.
            SaveToObj()


            ' The insert uses the same SaveToDBTMS call as the update. What makes it an insert is
            ' only that no LoadFromDB came first in this request.
            If oSvcTruckBill.SaveToDBTMS() Then
                ' TruckBillID is read after the save, so the id given to the new record is what
                ' PageAfterSaveInit receives.
                PageAfterSaveInit(CStr(oSvcTruckBill.TruckBillID), "", 0)
            Else
                ' Unlike a failed update, this message carries no ObjStatus. PageAfterSaveInit is
                ' not called, so the page stays on the unsaved new form with the posted values.
                m_strErrorMsg = "Save Data Error!" + oSvcTruckBill.ErrorMessage
            End If
        End If
    End Sub
 
    ''' <summary>
    ''' ShowFrObj is a one-way copy from the object into the controls, one assignment per control,
    ''' with no checks. The order of the lines has no effect. It is called only on the first
    ''' request, after a successful load or after a new order is stamped. It is the mirror of
    ''' SaveToObj, and the two lists must stay matched property for property.
    ''' </summary>
    Private Sub ShowFrObj()
        txtTruckBillCode.Value = oSvcTruckBill.TruckBillCode
        mtMakingPersonNo.Value = oSvcTruckBill.MakingPersonNo
        mtTruckCompanyNo.Value = oSvcTruckBill.TruckCompanyNo
        mtDepartmentNo.Value = oSvcTruckBill.DepartmentNo
        dtMakingDate.Value = oSvcTruckBill.MakingDate
        mtArrangePersonNo.Value = oSvcTruckBill.ArrangePersonNo
        dtArrangeDate.Value = oSvcTruckBill.ArrangeDate
        mtOverPersonNo.Value = oSvcTruckBill.OverPersonNo
        dtOverDate.Value = oSvcTruckBill.OverDate
        ctStatusTruckFlag.Value = oSvcTruckBill.StatusTruckFlag
        txtGettingAddress.Value = oSvcTruckBill.GettingAddress
        txtLoadingAddress.Value = oSvcTruckBill.LoadingAddress
        txtSendingAddress.Value = oSvcTruckBill.SendingAddress
        txtTruckNote.Value = oSvcTruckBill.TruckNote
        txtClassNo.Value = oSvcTruckBill.ClassNo
        ' The three contact controls for the getting side are named TrkLinkMan, TrkTel and TrkFax,
        ' but they map to GetContactor, GetTel and GetFax. SaveToObj maps them back the same way,
        ' so a rename has to be made in both places.
        txtTrkLinkMan.Value = oSvcTruckBill.GetContactor
        txtTrkTel.Value = oSvcTruckBill.GetTel
        txtTrkFax.Value = oSvcTruckBill.GetFax
        dtProcessFrmDate.Value = oSvcTruckBill.ProcessFrmDate
        dtProcessToDate.Value = oSvcTruckBill.ProcessToDate
        txtTkContainerChar.Value = oSvcTruckBill.TkContainerChar
        txtTkContainerCode.Value = oSvcTruckBill.TkContainerCode
        txtTkSealCode.Value = oSvcTruckBill.TkSealCode
        txtTruckFeeNote.Value = oSvcTruckBill.TruckFeeNote
        txtProcessNote.Value = oSvcTruckBill.ProcessNote
        txtArrangeTime.Value = oSvcTruckBill.ArrangeTime
        txtProcessFrmTime.Value = oSvcTruckBill.ProcessFrmTime
        txtProcessToTime.Value = oSvcTruckBill.ProcessToTime
        txtOverTime.Value = oSvcTruckBill.OverTime
        mtGetCompanyNo.Value = oSvcTruckBill.GetCompanyNo
        mtLoadCompanyNo.Value = oSvcTruckBill.LoadCompanyNo
        mtSendCompanyNo.Value = oSvcTruckBill.SendCompanyNo
        ' RetCompanyNo is bound to a plain text control, while the getting, loading and sending
        ' company numbers use CtlMT controls.
        txtRetCompanyNo.Value = oSvcTruckBill.RetCompanyNo
        txtReturnAddress.Value = oSvcTruckBill.ReturnAddress
        txtLoadContactor.Value = oSvcTruckBill.LoadContactor
        txtLoadTel.Value = oSvcTruckBill.LoadTel
        txtLoadFax.Value = oSvcTruckBill.LoadFax
        txtSendContactor.Value = oSvcTruckBill.SendContactor
        txtSendTel.Value = oSvcTruckBill.SendTel
        txtSendFax.Value = oSvcTruckBill.SendFax
        txtRetContactor.Value = oSvcTruckBill.RetContactor
        txtRetTel.Value = oSvcTruckBill.RetTel
        txtRetFax.Value = oSvcTruckBill.RetFax
        dtGetBegDate.Value = oSvcTruckBill.GetBegDate
        dtLoadBegDate.Value = oSvcTruckBill.LoadBegDate
        dtSendBegDate.Value = oSvcTruckBill.SendBegDate
        dtRetBegDate.Value = oSvcTruckBill.RetBegDate
        txtTruckCode.Value = oSvcTruckBill.TruckCode
        ctFullEmptyFlag.Value = oSvcTruckBill.FullEmptyFlag
        ' ctCarType maps to the TruckCarType property, not to a property named CarType. SaveToObj
        ' uses the same pairing.
        ctCarType.Value = oSvcTruckBill.TruckCarType
        nmDistantCount.Value = oSvcTruckBill.DistantCount
        nmOilCount.Value = oSvcTruckBill.OilCount
        mtTruckLoadNo.Value = oSvcTruckBill.TruckLoadNo
        mtTruckDestNo.Value = oSvcTruckBill.TruckDestNo
        nmTrkQtyCount.Value = oSvcTruckBill.TrkQtyCount
        nmCarQtyCount.Value = oSvcTruckBill.CarQtyCount
        nmBadQtyCount.Value = oSvcTruckBill.BadQtyCount
        mtSendAddressNo.Value = oSvcTruckBill.SendAddressNo
        mtLoadingProvinceNo.Value = oSvcTruckBill.LoadingProvinceNo
        mtLoadingCityNo.Value = oSvcTruckBill.LoadingCityNo
        mtLoadingAreaNo.Value = oSvcTruckBill.LoadingAreaNo
        txtLoadingDestination.Value = oSvcTruckBill.LoadingDestination
        mtDeliveryProvinceNo.Value = oSvcTruckBill.DeliveryProvinceNo
        mtDeliveryCityNo.Value = oSvcTruckBill.DeliveryCityNo
        mtDeliveryAreaNo.Value = oSvcTruckBill.DeliveryAreaNo
        txtDeliveryDestination.Value = oSvcTruckBill.DeliveryDestination
        nmTrkWeightCount.Value = oSvcTruckBill.TrkWeightCount
        nmTrkVolumnCount.Value = oSvcTruckBill.TrkVolumnCount
        ctTruckBillType.Value = oSvcTruckBill.TruckBillType
        ' ctTransferResult is filled here between TruckBillType and the result person and date.
        ' SaveToObj writes the same group back in the same pairing.
        ctTransferResult.Value = oSvcTruckBill.TransferResult
        mtTrkResultPerSon.Value = oSvcTruckBill.TrkResultPerSon
        dtTrkResultDate.Value = oSvcTruckBill.TrkResultDate
        nmFeeWeightCount.Value = oSvcTruckBill.FeeWeightCount
        txtTrkResultNote.Value = oSvcTruckBill.TrkResultNote
    End Sub

    ''' <summary>
    ''' SaveToObj copies each control's current value, empty included, over the matching property.
    ''' It does not compare with the loaded value. For an update it must run after LoadFromDB, since
    ''' a load afterwards would replace the form values. It also overwrites MakingDate and
    ''' MakingPersonNo, so the stamped values survive only because ShowFrObj put them in those
    ''' controls.
    ''' </summary>
    Private Sub SaveToObj()
        oSvcTruckBill.TruckBillCode = txtTruckBillCode.Value
        oSvcTruckBill.MakingPersonNo = mtMakingPersonNo.Value
        oSvcTruckBill.TruckCompanyNo = mtTruckCompanyNo.Value
        oSvcTruckBill.DepartmentNo = mtDepartmentNo.Value
        oSvcTruckBill.MakingDate = dtMakingDate.Value
        oSvcTruckBill.ArrangePersonNo = mtArrangePersonNo.Value
        oSvcTruckBill.ArrangeDate = dtArrangeDate.Value
        oSvcTruckBill.OverPersonNo = mtOverPersonNo.Value
        oSvcTruckBill.OverDate = dtOverDate.Value
        oSvcTruckBill.StatusTruckFlag = ctStatusTruckFlag.Value
        oSvcTruckBill.GettingAddress = txtGettingAddress.Value
        oSvcTruckBill.LoadingAddress = txtLoadingAddress.Value
        oSvcTruckBill.SendingAddress = txtSendingAddress.Value
        oSvcTruckBill.TruckNote = txtTruckNote.Value
        oSvcTruckBill.ClassNo = txtClassNo.Value
        oSvcTruckBill.GetContactor = txtTrkLinkMan.Value
        oSvcTruckBill.GetTel = txtTrkTel.Value
        oSvcTruckBill.GetFax = txtTrkFax.Value
        oSvcTruckBill.ProcessFrmDate = dtProcessFrmDate.Value
        oSvcTruckBill.ProcessToDate = dtProcessToDate.Value
        oSvcTruckBill.TkContainerChar = txtTkContainerChar.Value
        oSvcTruckBill.TkContainerCode = txtTkContainerCode.Value
        oSvcTruckBill.TkSealCode = txtTkSealCode.Value
        oSvcTruckBill.TruckFeeNote = txtTruckFeeNote.Value
        oSvcTruckBill.ProcessNote = txtProcessNote.Value
        oSvcTruckBill.ArrangeTime = txtArrangeTime.Value
        oSvcTruckBill.ProcessFrmTime = txtProcessFrmTime.Value
        oSvcTruckBill.ProcessToTime = txtProcessToTime.Value
        oSvcTruckBill.OverTime = txtOverTime.Value
        oSvcTruckBill.GetCompanyNo = mtGetCompanyNo.Value
        oSvcTruckBill.LoadCompanyNo = mtLoadCompanyNo.Value
        oSvcTruckBill.SendCompanyNo = mtSendCompanyNo.Value
        oSvcTruckBill.RetCompanyNo = txtRetCompanyNo.Value
        oSvcTruckBill.ReturnAddress = txtReturnAddress.Value
        oSvcTruckBill.LoadContactor = txtLoadContactor.Value
        oSvcTruckBill.LoadTel = txtLoadTel.Value
        oSvcTruckBill.LoadFax = txtLoadFax.Value
        oSvcTruckBill.SendContactor = txtSendContactor.Value
        oSvcTruckBill.SendTel = txtSendTel.Value
        oSvcTruckBill.SendFax = txtSendFax.Value
        oSvcTruckBill.RetContactor = txtRetContactor.Value
        oSvcTruckBill.RetTel = txtRetTel.Value
        oSvcTruckBill.RetFax = txtRetFax.Value
        oSvcTruckBill.GetBegDate = dtGetBegDate.Value
        oSvcTruckBill.LoadBegDate = dtLoadBegDate.Value
        oSvcTruckBill.SendBegDate = dtSendBegDate.Value
        oSvcTruckBill.RetBegDate = dtRetBegDate.Value
        oSvcTruckBill.TruckCode = txtTruckCode.Value
        oSvcTruckBill.FullEmptyFlag = ctFullEmptyFlag.Value
        oSvcTruckBill.TruckCarType = ctCarType.Value
        ' The numeric controls feed DistantCount, OilCount and the later count properties directly
        ' from each control's Value, with no conversion or range check in this class.
        oSvcTruckBill.DistantCount = nmDistantCount.Value
        oSvcTruckBill.OilCount = nmOilCount.Value
        oSvcTruckBill.TruckLoadNo = mtTruckLoadNo.Value
        oSvcTruckBill.TruckDestNo = mtTruckDestNo.Value
        oSvcTruckBill.TrkQtyCount = nmTrkQtyCount.Value
        oSvcTruckBill.CarQtyCount = nmCarQtyCount.Value
        oSvcTruckBill.BadQtyCount = nmBadQtyCount.Value
        oSvcTruckBill.SendAddressNo = mtSendAddressNo.Value
        oSvcTruckBill.LoadingProvinceNo = mtLoadingProvinceNo.Value
        oSvcTruckBill.LoadingCityNo = mtLoadingCityNo.Value
        oSvcTruckBill.LoadingAreaNo = mtLoadingAreaNo.Value
        oSvcTruckBill.LoadingDestination = txtLoadingDestination.Value
        oSvcTruckBill.DeliveryProvinceNo = mtDeliveryProvinceNo.Value
        oSvcTruckBill.DeliveryCityNo = mtDeliveryCityNo.Value
        oSvcTruckBill.DeliveryAreaNo = mtDeliveryAreaNo.Value
        oSvcTruckBill.DeliveryDestination = txtDeliveryDestination.Value
        oSvcTruckBill.TrkWeightCount = nmTrkWeightCount.Value
        oSvcTruckBill.TrkVolumnCount = nmTrkVolumnCount.Value
        oSvcTruckBill.TruckBillType = ctTruckBillType.Value
        oSvcTruckBill.TransferResult = ctTransferResult.Value
        oSvcTruckBill.TrkResultPerSon = mtTrkResultPerSon.Value
        oSvcTruckBill.TrkResultDate = dtTrkResultDate.Value
        oSvcTruckBill.FeeWeightCount = nmFeeWeightCount.Value
        oSvcTruckBill.TrkResultNote = txtTrkResultNote.Value
    End Sub


    ''' <summary>
    ''' PrvCheck passes 0 and the object to PageChkPrvObject, and is called only at the end of
    ''' Page_Load. The object it passes depends on the request. On a first request it is the loaded
    ''' order, or the stamped new one. On a postback it has only its service set, because
    ''' BtnSave_ServerClick has not run yet.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oSvcTruckBill)
    End Sub

End Class
