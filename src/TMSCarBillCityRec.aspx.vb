' Edits one vehicle bill held in a TrkCarBill object by moving its values between the page's
' controls and that object. On the first request Page_Load either loads the record whose key is
' positive or seeds a new one with the current time and the logged-in person, then fills the
' controls through ShowFrObj. On a save postback BtnSave_ServerClick copies the controls back
' through SaveToObj and calls SaveToDB, reloading an existing record first. Page_Load runs before
' the click handler and sets the object's service first, so every load and save comes after that
' call.
Imports AWSysBase.SysConst
Imports Tatium.AWSysScript
Imports System.Dynamic
Imports System.IO.Compression
Imports NPOI.XSSF.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports Tatium.AWTruckMain
Imports Tatium.AWTruckBase
Partial Public Class TMSCarBillCityRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Each request builds a new page instance, so this object starts empty every time and is
    ''' filled only by LoadFromDB or SaveToObj in the same request.
    ''' </summary>
    Public oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
    ''' <summary>
    ''' Sets the service before any LoadFromDB or SaveToDB call, since both this method and the save
    ''' handler depend on it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here
        oTrkCarBill.SetService(G_objService)
        ' Controls are filled from the object only on the first request; a postback leaves them
        ' with whatever values they already hold.
        If Not IsPostBack Then
            ' A positive key selects an existing record; zero or less starts a new one.
            If m_lKeyID > 0 Then
                If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' On a failed load ShowFrObj is skipped, so the controls keep their defaults,
                    ' and the error text is both kept for the page and written straight into the
                    ' response.
                    Me.m_strErrorMsg = "Load Data Error!" + oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)
                End If
            Else
                ' Only a new record is seeded this way; a loaded record keeps its stored maker and
                ' date.
                oTrkCarBill.MakingDate = Now()
                oTrkCarBill.MakingPersonNo = G_objService.LG_GetParaStr(101)                                  'Personno
                ShowFrObj()
            End If
        Else
        End If
        ' These settings run on every request, first view and postback alike.
        m_lInputChkIdx = 40006
        Me.CtlTabExt1.FormPageIndex = 30010
        Me.CtlTabExt1.TabPara(0) = m_lKeyID
        ' The save button's caption and tooltip are looked up by field caption rather than fixed
        ' in the markup.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        PrvCheck()                                                                              '检查所有操作权限
    End Sub

    ''' <summary>
    ''' The key checked here is the one Page_Load saw, because ASP.NET raises Load before control
    ''' events.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' An existing record is reloaded before the form values are applied. SaveToObj sets
            ' only the properties it lists, so every other property keeps its stored value.
            If oTrkCarBill.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oTrkCarBill.SaveToDB() Then
                    ' The ready-for-edit status is stored only after a successful save; a failed
                    ' save leaves ViewState as it was.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.OBJ_READY4EDIT                                'Edit
                Else
                    ' Includes the object's status in the message so a failed save can be told
                    ' apart by state.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oTrkCarBill.ObjStatus) & "Save Data Error!" + oTrkCarBill.ErrorMessage
                End If
            Else
                ' Includes the key in the message because the record could not be reloaded for
                ' that key.
                m_strErrorMsg = "Save Data But Load Error!" + oTrkCarBill.ErrorMessage + "Key=" & m_lKeyID
            End If
        Else
            ' A new record gets no load, so it holds only what SaveToObj copies from the controls.
            SaveToObj()
            If oTrkCarBill.SaveToDB() Then
                ' The ID assigned by the save is passed on, so the page can switch from creating
                ' the record to editing it.
                MyBase.PageAfterSaveInit(oTrkCarBill.TrkCarBillID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oTrkCarBill.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each mapped object property into its control. The list must match SaveToObj one for
    ''' one, or a field would be shown but not saved, or saved but not shown.
    ''' </summary>
    Private Sub ShowFrObj()

        ctCarBillType.Value = oTrkCarBill.CarBillType                                  '运输指令类别13430
        ctCarBillStatus.Value = oTrkCarBill.CarBillStatus                              '运输指令状态13431
        ctCarBillOpType.Value = oTrkCarBill.CarBillOpType                              '执行者类别13433
        txtCarBillNote.Value = oTrkCarBill.CarBillNote                                 '办理要求13449
        txtCarBillFlowNo.Value = oTrkCarBill.CarBillFlowNo                             '内部编号13461
        txtCarBillCode.Value = oTrkCarBill.CarBillCode                                 '车次编号13462
        txtCarBillBarCode.Value = oTrkCarBill.CarBillBarCode                           '车次条形码13463
        mtCarBillLinerNo.Value = oTrkCarBill.CarBillLinerNo                            '班车标识20375
        mtOpNo.Value = oTrkCarBill.OpNo                                                '业务员24681
        mtTruckCarrierNo.Value = oTrkCarBill.TruckCarrierNo                            '承运人20364
        txtTruckContact.Value = oTrkCarBill.TruckContact                               '承运商联系人20365
        txtTruckTel.Value = oTrkCarBill.TruckTel                                       '承运商联系电话20366
        txtTruckEmail.Value = oTrkCarBill.TruckEmail                                   '承运商联系邮件20367
        mtCarTypeNo.Value = oTrkCarBill.CarTypeNo                                      '车辆型号20368
        txtCarBodyCode.Value = oTrkCarBill.CarBodyCode                                 '车厢编码20369
        txtCarSealCode.Value = oTrkCarBill.CarSealCode                                 '加封编码20370
        txtDriverNo.Value = oTrkCarBill.DriverNo                                       '司机编号20371
        txtDriverMobile.Value = oTrkCarBill.DriverMobile                               '联系方式20372
        dtCarPreDepartDate.Value = oTrkCarBill.CarPreDepartDate                        '预计出发时间20443
        dtCarActDepartDate.Value = oTrkCarBill.CarActDepartDate                        '实际出发时间20444
        dtCarPreArrDate.Value = oTrkCarBill.CarPreArrDate                              '预计到达时间20445
        dtCarActArrDate.Value = oTrkCarBill.CarActArrDate                              '实际到达时间20446
        nmDistanceStd.Value = oTrkCarBill.DistanceStd                                  '标准里程20459
        nmDistanceReal.Value = oTrkCarBill.DistanceReal                                '实际里程28322
        nmOilStd.Value = oTrkCarBill.OilStd                                            '标准油耗20460
        nmOilReal.Value = oTrkCarBill.OilReal                                          '实际油耗20461
        nmCarTotalQty.Value = oTrkCarBill.CarTotalQty                                  '总数量20462
        nmCarTotalWT.Value = oTrkCarBill.CarTotalWT                                    '总重量20463
        nmCarTotalVol.Value = oTrkCarBill.CarTotalVol                                  '总体积20464
        nmCarTotalPkg.Value = oTrkCarBill.CarTotalPkg                                  '总件数20465
        mtMakingPersonNo.Value = oTrkCarBill.MakingPersonNo                            '制单人20469
        dtMakingDate.Value = oTrkCarBill.MakingDate                                    '制单时间20470
        mtCostFeeGrpNo.Value = oTrkCarBill.CostFeeGrpNo                                '收费组20478
        txtCarCode.Value = oTrkCarBill.CarCode                                         '车牌号20480
    End Sub

    ''' <summary>
    ''' Reverses ShowFrObj: every listed property is overwritten from its control, including the
    ''' maker and making date that Page_Load seeded for a new record.
    ''' </summary>
    Private Sub SaveToObj()

        oTrkCarBill.CarBillType = ctCarBillType.Value                                  '运输指令类别13430
        oTrkCarBill.CarBillStatus = ctCarBillStatus.Value                              '运输指令状态13431
        oTrkCarBill.CarBillOpType = ctCarBillOpType.Value                              '执行者类别13433
        oTrkCarBill.CarBillNote = txtCarBillNote.Value                                 '办理要求13449
        oTrkCarBill.CarBillFlowNo = txtCarBillFlowNo.Value                             '内部编号13461
        oTrkCarBill.CarBillCode = txtCarBillCode.Value                                 '车次编号13462
        oTrkCarBill.CarBillBarCode = txtCarBillBarCode.Value                           '车次条形码13463
        oTrkCarBill.CarBillLinerNo = mtCarBillLinerNo.Value                            '班车标识20375
        oTrkCarBill.OpNo = mtOpNo.Value                                                '业务员24681
        oTrkCarBill.TruckCarrierNo = mtTruckCarrierNo.Value                            '承运人20364
        oTrkCarBill.TruckContact = txtTruckContact.Value                               '承运商联系人20365
        oTrkCarBill.TruckTel = txtTruckTel.Value                                       '承运商联系电话20366
        oTrkCarBill.TruckEmail = txtTruckEmail.Value                                   '承运商联系邮件20367
        oTrkCarBill.CarTypeNo = mtCarTypeNo.Value                                      '车辆型号20368
        oTrkCarBill.CarBodyCode = txtCarBodyCode.Value                                 '车厢编码20369
        oTrkCarBill.CarSealCode = txtCarSealCode.Value                                 '加封编码20370
        oTrkCarBill.DriverNo = txtDriverNo.Value                                       '司机编号20371
        oTrkCarBill.DriverMobile = txtDriverMobile.Value                               '联系方式20372
        oTrkCarBill.CarPreDepartDate = dtCarPreDepartDate.Value                        '预计出发时间20443
        oTrkCarBill.CarActDepartDate = dtCarActDepartDate.Value                        '实际出发时间20444
        oTrkCarBill.CarPreArrDate = dtCarPreArrDate.Value                              '预计到达时间20445
        oTrkCarBill.CarActArrDate = dtCarActArrDate.Value                              '实际到达时间20446
        oTrkCarBill.DistanceStd = nmDistanceStd.Value                                  '标准里程20459
        oTrkCarBill.DistanceReal = nmDistanceReal.Value                                '实际里程28322
        oTrkCarBill.OilStd = nmOilStd.Value                                            '标准油耗20460
        oTrkCarBill.OilReal = nmOilReal.Value                                          '实际油耗20461
        oTrkCarBill.CarTotalQty = nmCarTotalQty.Value                                  '总数量20462
        oTrkCarBill.CarTotalWT = nmCarTotalWT.Value                                    '总重量20463
        oTrkCarBill.CarTotalVol = nmCarTotalVol.Value                                  '总体积20464
        oTrkCarBill.CarTotalPkg = nmCarTotalPkg.Value                                  '总件数20465
        oTrkCarBill.MakingPersonNo = mtMakingPersonNo.Value                            '制单人20469
        oTrkCarBill.MakingDate = dtMakingDate.Value                                    '制单时间20470
        oTrkCarBill.CostFeeGrpNo = mtCostFeeGrpNo.Value                                '收费组20478
        oTrkCarBill.CarCode = txtCarCode.Value                                         '车牌号20480
    End Sub

    ' 操作员权限检查
    Private Sub PrvCheck()
        ' Runs on every request after the object is loaded or seeded, so the check sees the
        ' current record.
        PageChkPrvObject(0, oTrkCarBill)                                               ' 检查所有的操作权限
    End Sub
End Class
