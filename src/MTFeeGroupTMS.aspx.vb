Imports AWWebSvrCtl
Imports AWSysBase
Imports AWSvcMain
Imports ADODB
Public Class MTFeeGroupTMS

    Inherits AWWebSvrCtl.SysPageBase

    Public oMT As New AWSvcMain.MTFeeGroup
    Public oObj As New AWSvcMain.MTObject
    Public strKey As String
    Public strRouteNo As String
    Public strCRMBaseNo As String

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMT.SetService(G_objService)
        oObj.SetService(G_objService)
        ' MainKey selects the mode: a non-empty key edits that fee group, and an empty key starts
        ' a new one. RouteNo and CustomerNo are used only when creating a new record.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        strRouteNo = G_objService.SB_MyTrim(Request("RouteNo"))
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CustomerNo"))

        ' On postbacks this block is skipped, so the form keeps its posted values. The caption and
        ' tab setup after it still runs on every request.
        If Not IsPostBack Then
            If (strKey.Length > 0) Then
                If (oMT.LoadFromDB(strKey) = True) Then
                    ctValidFlag.Value = 1
                    mtCustomerNo.Value = oMT.CustomerNo
                    Dim rs1 As ADODB.Recordset
                    ' Single quotes are doubled because the customer number is placed inside an
                    ' SQL string literal. If no MTObject row matches, nothing below is defaulted
                    ' and the loaded values stay.
                    rs1 = G_objService.DB_ExecSelectSQL("select * from MTObject where ObjectNo='" + Replace(oMT.CustomerNo, "'", "''") + "'", False)
                    If rs1.EOF = False Then
                        ' ObjTypeIdx is taken from the recordset column after LoadFromDB, so the
                        ' column value decides the defaults below.
                        If oObj.LoadFromDB(rs1.Fields("ObjectNO").Value) Then
                            oObj.ObjTypeIdx = rs1.Fields("ObjTypeIdx").Value

                            ' For example, type 16 gives CreditDebitType 0 and FeeGroupObjType 4,
                            ' and type 1 gives 1 and 0. Any other type leaves both values as they
                            ' were.
                            If oObj.ObjTypeIdx = 16 Then
                                oMT.CreditDebitType = 0
                                oMT.FeeGroupObjType = 4
                            ElseIf oObj.ObjTypeIdx = 1 Then
                                oMT.CreditDebitType = 1
                                oMT.FeeGroupObjType = 0
                            End If

                        Else
                        End If
                    End If


                    ShowFrObj()
                Else
                    ' After a failed load the error is written to the response and the sub exits.
                    ' The button captions and tab parameters at the end are then never set.
                    m_strErrorMsg = "Load Data Error!" + oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                    Exit Sub
                End If

            Else
                Dim UnitCode, strsql As String
                Dim dtData As DataTable = Nothing
                UnitCode = ""
                ' CRMBase maps the CRM customer number to an object number. If no row matches,
                ' CustomerNo stays empty and the MTObject lookup below finds nothing.
                strsql = "select MTObject.ObjectNo from CRMBase left join MTObject on MTObject.ObjectNo=CRMBase.ObjectNo where CRMBase.CRMBaseNo='" & Replace(strCRMBaseNo, "'", "''") & "'"
                dtData = G_objService.DB_ExecSelectSQLTable(strsql, False)
                Dim CustomerNo As String = ""
                If dtData.Rows.Count > 0 Then CustomerNo = G_objService.SB_MyTrim(dtData.Rows(0)("ObjectNo"))

                ' A number for the new fee group is generated now so the form can show it. On
                ' save, SaveToObj copies txtMainNo back, so this shown number is the one stored.
                oMT.FeeGroupNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTFeeGroup_TYPE, 0), _
                                                       G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTFeeGroup_TYPE, 1), "", "000001")

                ' The maker and department come from the login session, and the making date is the
                ' current time on the server.
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.LoginParaConstants.LOGIN_OWNER_NO)
                oMT.MakingDate = Now
                oMT.CustomerNo = CustomerNo
                oMT.DepartmentNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.LoginParaConstants.LOGIN_DEPARTMENT_NO)
                Dim rs1 As ADODB.Recordset
                rs1 = G_objService.DB_ExecSelectSQL("select * from MTObject where ObjectNo='" + Replace(oMT.CustomerNo, "'", "''") + "'", False)
                If rs1.EOF = False Then
                    If oObj.LoadFromDB(rs1.Fields("ObjectNO").Value) Then
                        oObj.ObjTypeIdx = rs1.Fields("ObjTypeIdx").Value

                        If oObj.ObjTypeIdx = 16 Then
                            oMT.CreditDebitType = 0
                            oMT.FeeGroupObjType = 4
                        ElseIf oObj.ObjTypeIdx = 1 Then
                            oMT.CreditDebitType = 1
                            oMT.FeeGroupObjType = 0
                        End If
                    Else
                    End If
                End If
                ' The route passed in the request becomes the default liner for the new group.
                oMT.LinerNo = strRouteNo
                ctValidFlag.Value = 1
                ShowFrObj()
            End If
        Else

        End If
        ' This is set on every request, whether or not it is a postback.
        m_lInputChkIdx = 45830

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)

        mtAgentNo.SelPara = "customer"
        ' The tab control receives the key, the fee group number and the credit/debit type. On
        ' postbacks oMT has not been loaded in this request, so the last two hold the object's
        ' initial values.
        CtlTabExt1.FormPageIndex = 3011
        CtlTabExt1.TabPara(0) = strKey
        CtlTabExt1.TabPara(1) = oMT.FeeGroupNo
        CtlTabExt1.TabPara(2) = CStr(oMT.CreditDebitType)
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' An existing record is reloaded by MainKey and then overwritten from the controls. A new
    ''' record is numbered, stamped and marked valid first. Failures are reported through
    ''' m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String

        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        Dim PriCustomerID As Integer = G_objService.SB_MyVal(Request("PriCustomerID"))
        Dim SaleBaseID As Integer = G_objService.SB_MyVal(Request("SaleBaseID"))


        If (strKey.Length > 0) Then
            If (oMT.LoadFromDB(strKey) = True) Then
                ' SaveToObj runs next and replaces CustomerNo with the value of mtCustomerNo.
                oMT.CustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))
                SaveToObj()
                If (oMT.SaveToDB = True) Then
                Else
                    m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
                    Exit Function
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oMT.ErrorMessage + "Key=" + Convert.ToString(strKey)
                Exit Function
            End If

        Else

            ' SaveToObj runs after these assignments. FeeGroupNo, CustomerNo, MakingPersonNo,
            ' MakingDate and ValidFlag are all replaced by the posted control values; only fields
            ' that SaveToObj does not touch keep what is set here.
            oMT.FeeGroupNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTFeeGroup_TYPE, 0), _
                                                    G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTFeeGroup_TYPE, 1), "", "000001")
            oMT.CustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))
            oMT.MakingPersonNo = G_objService.LG_GetParaStr(AWSysBase.SysConst.LoginParaConstants.LOGIN_OWNER_NO)
            oMT.MakingDate = Now
            oMT.ValidFlag = 1
            SaveToObj()
            If (oMT.SaveToDB = True) Then
                ' Only a newly created record goes through PageAfterSaveInit. It receives the new
                ' number and an MTType query fragment for the fee group type.
                Call Me.PageAfterSaveInit(oMT.FeeGroupNo, "&MTType=" + CStr(AWSysBase.SysConst.MaintainTypeConstants.MTFeeGroup_TYPE), 1)
                Exit Function
            Else
                m_strErrorMsg = "Save Data Error!" + oMT.ErrorMessage
                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' This copies each oMT field into its form control and mirrors SaveToObj. A field added to one
    ''' of them needs the same change in the other, or it will not round-trip.
    ''' </summary>
    Private Sub ShowFrObj()
        txtMainNo.Value = oMT.FeeGroupNo
        ctValidFlag.Value = oMT.ValidFlag
        txtStandarCode.Value() = oMT.StandarCode
        txtSubNo.Value() = oMT.RemberCode
        txtMainName.Value() = oMT.FeeGroupNameC
        txtSubName.Value() = oMT.FeeGroupNameE
        txtNote.Value() = oMT.Note
        ctFeeGroupType.Value() = oMT.FeeGroupType
        ctInnerType.Value() = oMT.InnerType
        txtContractCode.Value() = oMT.ContractCode
        mtCustomerNo.Value() = oMT.CustomerNo
        mtLinerNo.Value() = oMT.LinerNo
        ctCreditDebitType.Value() = oMT.CreditDebitType
        ctCurrencyType.Value() = oMT.CurrencyType
        ctFeeGroupObjType.Value() = oMT.FeeGroupObjType
        mtDeliveryPortNo.Value() = oMT.DeliveryPortNo
        mtSectionNo.Value() = oMT.SectionNo
        mtMakingPersonNo.Value() = oMT.MakingPersonNo
        nmSubLevel.Value() = oMT.SubLevel
        mtDepartmentNo.Value = oMT.DepartmentNo
        dtMakingDate.Value = oMT.MakingDate
        dtBeginDate.Value = oMT.BeginDate
        dtOverDate.Value = oMT.OverDate
        ctAirSeaType.Value = oMT.AirSeaType
        ctImExType.Value = oMT.ImExType
        mtAgentNo.Value() = oMT.AgentNo
    End Sub
    ''' <summary>
    ''' Control values overwrite every listed oMT field, including the number, maker and making
    ''' date. Values set before this call are lost for those fields.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.FeeGroupNo = txtMainNo.Value()
        oMT.ValidFlag = ctValidFlag.Value()
        oMT.StandarCode = txtStandarCode.Value()
        oMT.RemberCode = txtSubNo.Value()
        oMT.FeeGroupNameC = txtMainName.Value()
        oMT.InnerType = ctInnerType.Value()
        oMT.FeeGroupNameE = txtSubName.Value()
        oMT.Note = txtNote.Value()
        oMT.FeeGroupType = ctFeeGroupType.Value()
        oMT.CustomerNo = mtCustomerNo.Value()
        oMT.LinerNo = mtLinerNo.Value()
        oMT.CreditDebitType = ctCreditDebitType.Value()
        oMT.CurrencyType = ctCurrencyType.Value()
        oMT.FeeGroupObjType = ctFeeGroupObjType.Value()
        oMT.DeliveryPortNo = mtDeliveryPortNo.Value()
        oMT.SectionNo = mtSectionNo.Value()
        oMT.MakingPersonNo = mtMakingPersonNo.Value()
        oMT.SubLevel = nmSubLevel.Value
        oMT.Note = txtNote.Value()
        oMT.DepartmentNo = mtDepartmentNo.Value
        oMT.MakingDate = dtMakingDate.Value
        oMT.BeginDate = dtBeginDate.Value
        oMT.OverDate = dtOverDate.Value
        oMT.AirSeaType = ctAirSeaType.Value
        oMT.ImExType = ctImExType.Value
        oMT.AgentNo = mtAgentNo.Value()
        oMT.ContractCode = txtContractCode.Value()
    End Sub

    ''' <summary>
    ''' The privilege checks run against 1412. txtMainNo is locked when the system value read here
    ''' is zero or less and the record's ObjStatus is not zero.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1412, oMT)
        PageChkPrvForm(1412)
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(251)) <= 0 And CInt(oMT.ObjStatus) <> 0 Then
            PageLockCtrl(txtMainNo)
        End If
    End Sub


    
End Class
