Imports System.Math
Imports System.DateTime
Imports ADODB
Imports AWSysBase
Imports AWSvcMain

Partial Public Class MTFeeGroupWMS
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Fee group record edited by the page. It is created fresh with each page instance, so between
    ''' postbacks its values survive only in the form controls. Page_Load loads or initialises it
    ''' and ShowFrObj shows it; DoSave reloads it, SaveToObj fills it from the form, and then it is
    ''' written back.
    ''' </summary>
    Public oMT As New MTFeeGroup
    ''' <summary>
    ''' Object record found through the fee group's CustomerNo. Its ObjTypeIdx picks the default
    ''' CreditDebitType and FeeGroupObjType.
    ''' </summary>
    Public oObj As New MTObject
    ''' <summary>
    ''' Trimmed MainKey request parameter. An empty value means a new fee group is being created
    ''' rather than an existing one edited.
    ''' </summary>
    Public strKey As String
    ''' <summary>
    ''' Trimmed RouteNo request parameter. It is used only as the LinerNo default for a new record.
    ''' </summary>
    Public strRouteNo As String


    ''' <summary>
    ''' Fills the controls only on the first request; on postback the posted control values are
    ''' kept. The menu ID, save-button captions and tab parameters are set on every request, after
    ''' the record handling.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        oMT.SetService(G_objService)
        oObj.SetService(G_objService)
        '------------------------------------------------------------
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        strRouteNo = G_objService.SB_MyTrim(Request("RouteNo"))

        '------------------------------------------------------------
        If Not IsPostBack Then
            ' A non-empty key loads the stored record; an empty key builds a new one from request
            ' values and user parameters.
            If strKey.Length > 0 Then
                If oMT.LoadFromDB(strKey) Then
                    mtCustomerNo.Value = oMT.CustomerNo


                    Dim autTmp As Recordset
                    ' Doubling single quotes keeps the customer number inside the SQL string
                    ' literal, so O'Neil becomes 'O''Neil'. The matched row's ObjectNO then
                    ' reloads oObj.
                    autTmp = G_objService.DB_ExecSelectSQL("select * from MTObject where ObjectNo='" & Replace(oMT.CustomerNo, "'", "''") & "'", False)
                    If Not autTmp.EOF Then
                        If oObj.LoadFromDB(CType(autTmp.Fields("ObjectNO").Value, String)) Then
                            ' The row's ObjTypeIdx replaces the value LoadFromDB set. Type 16
                            ' gives CreditDebitType 0 and FeeGroupObjType 4, and type 1 gives 1
                            ' and 0. Any other type leaves the loaded record's values untouched,
                            ' so the displayed value can differ from the stored one.
                            oObj.ObjTypeIdx = CType(autTmp.Fields("ObjTypeIdx").Value, Integer)
                            If oObj.ObjTypeIdx = 16 Then
                                '货代
                                oMT.CreditDebitType = 0 '应付
                                oMT.FeeGroupObjType = 4 '代理
                            ElseIf oObj.ObjTypeIdx = 1 Then
                                '客户
                                oMT.CreditDebitType = 1 '应收
                                '客户还是代理
                                oMT.FeeGroupObjType = 0 '客户
                            End If
                        End If
                        
                    End If
                 
                    ShowFrObj()
                Else
                    ' On load failure the message is both kept for the page and written straight
                    ' into the response. ShowFrObj is skipped, so the controls keep their markup
                    ' defaults.
                    Me.m_strErrorMsg = "Load Data Error!" + oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' The proposed number comes from SB_GetNextIndex, using the two fee-group maintain
                ' field names and "000001". DoSave requests a number again when saving.
                oMT.FeeGroupNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTClass_FeeGroup, 0), G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTClass_FeeGroup, 1), "", "000001")
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101) '制订人
                oMT.MakingDate = DateTime.Now '制订时间
                ' This request CustomerNo drives the MTObject lookup below, just as the loaded
                ' CustomerNo does in the edit branch.
                oMT.CustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))


                oMT.DepartmentNo = G_objService.LG_GetParaStr(100) '常用部门

                Dim autTmp As Recordset
                autTmp = G_objService.DB_ExecSelectSQL("select * from MTObject where ObjectNo='" & Replace(oMT.CustomerNo, "'", "''") & "'", False)
                If Not autTmp.EOF Then
                    If oObj.LoadFromDB(CType(autTmp.Fields("ObjectNO").Value, String)) Then
                        oObj.ObjTypeIdx = CType(autTmp.Fields("ObjTypeIdx").Value, Integer)
                        If oObj.ObjTypeIdx = 16 Then
                            '货代
                            oMT.CreditDebitType = 0 '应付
                            oMT.FeeGroupObjType = 4 '代理
                        ElseIf oObj.ObjTypeIdx = 1 Then
                            '客户
                            oMT.CreditDebitType = 1 '应收
                            '客户还是代理
                            oMT.FeeGroupObjType = 0  '客户
                        End If
                    End If
                End If


                oMT.LinerNo = strRouteNo
                oMT.ValidFlag = 1

                ShowFrObj()
            End If
        End If

        '------------------------------
        Me.m_lInputChkIdx = 45830 '定义本窗体主菜单ID号：45830.制作中，45831.香港中转，45832.国内拖车，45833.香港仓库，45834.SZX-HK拖车
        ' The caption IDs supply the save button's text and tooltip from the caption table.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        Me.mtAgentNo.SelPara = "customer"

        ' TabPara(2) carries CreditDebitType as text. On first load, that value already reflects
        ' the object-type adjustment above.
        CtlTabExt1.FormPageIndex = 3011 '自动取出属主表的主健值，注意：定义的顺序必须是主键，然后才是外来键（某个表存在的时候才用）
        CtlTabExt1.TabPara(0) = strKey ' PriKey
        CtlTabExt1.TabPara(1) = oMT.FeeGroupNo
        CtlTabExt1.TabPara(2) = CStr(oMT.CreditDebitType) '定价方式

    End Sub

    ''' <summary>
    ''' DoSave's result is ignored. Failures reach the user only through m_strErrorMsg.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub

    ''' <summary>
    ''' Reads MainKey again into a local that hides the field. Editing reloads the stored record
    ''' first, so properties that SaveToObj does not set keep their database values. Only a new
    ''' record triggers PageAfterSaveInit.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String
        Dim lPriCustomerID, lCurRecID As Integer
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        lPriCustomerID = CInt(G_objService.SB_MyVal(Request("PriCustomerID"))) '实现战略客户
        lCurRecID = CInt(G_objService.SB_MyVal(Request("SaleBaseID"))) '实现市场基础资料修改保存记录时保存不跳转刷新

        '------------------------------------------------------------
        If strKey.Length > 0 Then
            If oMT.LoadFromDB(strKey) Then
                ' SaveToObj overwrites this with mtCustomerNo.Value, so the posted control value
                ' is the one saved.
                oMT.CustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))

                SaveToObj()     '加载保存表单值到对象
                If oMT.SaveToDB() Then
                    '保存成功后，单独提出来（可以复写）的其他操作
                Else
                    Me.m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" + oMT.ErrorMessage + "Key=" & CStr(strKey)
            End If
        Else
            '新加记录
            oMT.FeeGroupNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTClass_FeeGroup, 0), G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTClass_FeeGroup, 1), "", "000001")
            oMT.CustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))
            oMT.MakingPersonNo = G_objService.LG_GetParaStr(101) '制订人
            oMT.MakingDate = DateTime.Now '制订时间
            oMT.ValidFlag = 1
            '加载保存表单值到对象
            SaveToObj()
            ' SaveToObj has just copied txtMainNo into FeeGroupNo, so the number saved is the
            ' posted one, not the one generated above.
            If oMT.SaveToDB() Then
                '保存成功后，单独提出来（可以复写）的其他操作
                PageAfterSaveInit(oMT.FeeGroupNo, "&MTType=" & AWSysBase.SysConst.MaintainTypeConstants.MTClass_FeeGroup, 1)
            Else
                Me.m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
            End If
        End If
    End Function
    ''' <summary>
    ''' Copies each oMT property into its control. The pairs must mirror SaveToObj, including
    ''' txtSubNo to RemberCode and txtSubName to FeeGroupNameE, or a show-then-save round trip would
    ''' move values between fields.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtMainNo.Value = oMT.FeeGroupNo
        Me.ctValidFlag.Value = oMT.ValidFlag
        Me.txtStandarCode.Value = oMT.StandarCode
        Me.txtSubNo.Value = oMT.RemberCode
        Me.txtMainName.Value = oMT.FeeGroupNameC
        Me.txtSubName.Value = oMT.FeeGroupNameE
        Me.txtNote.Value = oMT.Note
        Me.ctFeeGroupType.Value = oMT.FeeGroupType
        Me.ctInnerType.Value = oMT.InnerType
        Me.mtCustomerNo.Value = oMT.CustomerNo
        Me.mtLinerNo.Value = oMT.LinerNo
        Me.ctCreditDebitType.Value = oMT.CreditDebitType
        Me.ctCurrencyType.Value = oMT.CurrencyType
        Me.ctFeeGroupObjType.Value = oMT.FeeGroupObjType
        Me.mtDeliveryPortNo.Value = oMT.DeliveryPortNo
        Me.mtSectionNo.Value = oMT.SectionNo
        Me.mtMakingPersonNo.Value = oMT.MakingPersonNo
        Me.nmSubLevel.Value = oMT.SubLevel
        Me.mtDepartmentNo.Value = oMT.DepartmentNo

        Me.dtMakingDate.Value = oMT.MakingDate
        Me.dtBeginDate.Value = oMT.BeginDate
        Me.dtOverDate.Value = oMT.OverDate
        Me.ctAirSeaType.Value = oMT.AirSeaType

        Me.ctImExType.Value = oMT.ImExType
        Me.mtAgentNo.Value = oMT.AgentNo
        Me.mtClassNo.Value = oMT.ClassNo
    End Sub
    ''' <summary>
    ''' Reverse of ShowFrObj; its property assignments replace whatever DoSave set earlier.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.FeeGroupNo = Me.txtMainNo.Value
        oMT.ValidFlag = Me.ctValidFlag.Value
        oMT.StandarCode = Me.txtStandarCode.Value
        oMT.RemberCode = Me.txtSubNo.Value
        oMT.FeeGroupNameC = Me.txtMainName.Value
        oMT.InnerType = Me.ctInnerType.Value
        oMT.FeeGroupNameE = Me.txtSubName.Value
        oMT.Note = Me.txtNote.Value
        oMT.FeeGroupType = Me.ctFeeGroupType.Value


        oMT.CustomerNo = Me.mtCustomerNo.Value


        oMT.LinerNo = Me.mtLinerNo.Value
        oMT.CreditDebitType = Me.ctCreditDebitType.Value
        oMT.CurrencyType = Me.ctCurrencyType.Value
        oMT.FeeGroupObjType = Me.ctFeeGroupObjType.Value
        oMT.DeliveryPortNo = Me.mtDeliveryPortNo.Value
        oMT.SectionNo = Me.mtSectionNo.Value
        oMT.MakingPersonNo = Me.mtMakingPersonNo.Value
        ' CInt throws on an empty or non-numeric nmSubLevel value, which aborts the save before
        ' SaveToDB runs.
        oMT.SubLevel = CInt(Me.nmSubLevel.Value)
        oMT.Note = Me.txtNote.Value
        oMT.DepartmentNo = Me.mtDepartmentNo.Value

        oMT.MakingDate = Me.dtMakingDate.Value
        oMT.BeginDate = Me.dtBeginDate.Value
        oMT.OverDate = Me.dtOverDate.Value
        oMT.AirSeaType = Me.ctAirSeaType.Value

        oMT.ImExType = Me.ctImExType.Value
        oMT.AgentNo = Me.mtAgentNo.Value
        oMT.ClassNo = Me.mtClassNo.Value
    End Sub

    Private Sub PrvCheck()
        Me.PageChkPrvObject(1412, oMT)     '主菜单权限检查
        Me.PageChkPrvForm(1412)            '子菜单权限检查：增加、删除（隐含修改）、打印、
        ' Locks the main number only when the system value is zero or less and the record status
        ' is nonzero. For example, "0" with status 2 locks it, while "1" never does.
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 And oMT.ObjStatus <> 0 Then  '检查是否审核
            Me.PageLockCtrl(Me.txtMainNo)
        End If
    End Sub
End Class
