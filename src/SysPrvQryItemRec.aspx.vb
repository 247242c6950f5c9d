Imports AWSysBase.SysConst
Imports Tatium.AWSysPrevlige
Imports System.Math

Public Class SysPrvQryItemRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Used by Page_Load, the save handler, ShowFrObj and SaveToObj. It is created anew on each
    ''' request, which is why saving reloads the record first.
    ''' </summary>
    Public oSysPreviligeItem As New SysPreviligeItem '权限项

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The service must be attached before LoadFromDB or SaveToDB is called on the item.
        oSysPreviligeItem.SetService(G_objService)
        ' The form fields are filled from the object only on the first request. On postback the
        ' posted values stay in the controls.
        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oSysPreviligeItem.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oSysPreviligeItem.ErrorMessage
                    Response.Write(oSysPreviligeItem.ErrorMessage)
                End If
            Else
                ' With no key, the form shows the new object's default values, for creating a
                ' record.
                ShowFrObj()
            End If
        End If
        ' The button caption and tooltip are set on every request, including postbacks, from fixed
        ' field-caption indexes.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Rewrites the placeholder help text on every request, so it is never taken from posted
        ' input.
        txtPrvValue.Value = SubMakePrvDesc()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        ' For an existing key, the record is reloaded and then overwritten with the form values.
        ' Fields the form does not set keep their database values.
        If m_lKeyID > 0 Then
            If oSysPreviligeItem.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oSysPreviligeItem.SaveToDB Then
                    ' After a successful save, the page state records the object as loaded and
                    ' unchanged.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.SB_ObjLoadedUnchanged
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(CInt(oSysPreviligeItem.ObjStatus)) + "Save Data Error!" + oSysPreviligeItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oSysPreviligeItem.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            If oSysPreviligeItem.SaveToDB Then
                ' For a new record, the page is re-initialised with the index assigned during
                ' SaveToDB.
                PageAfterSaveInit(CStr(oSysPreviligeItem.PrvItemIndex), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oSysPreviligeItem.ErrorMessage
            End If
        End If

    End Sub

    Private Sub ShowFrObj()
        nmPrvItemIndex.Value = oSysPreviligeItem.PrvItemIndex
        txtDescription.Value = oSysPreviligeItem.Description
        nmDBFieldIndex.Value = oSysPreviligeItem.DBFieldIndex
        nmFormListIndex.Value = oSysPreviligeItem.FormListIndex
        ctValidFlag.Value = oSysPreviligeItem.ValidFlag
        txtPrvTableName.Value = oSysPreviligeItem.PrvTableName
        txtPrvFieldName.Value = oSysPreviligeItem.PrvFieldName
        ctPrvFieldType.Value = oSysPreviligeItem.PrvFieldType
        ctDefOperator.Value = oSysPreviligeItem.DefOperator
        txtDefValue.Value = oSysPreviligeItem.DefValue
        txtDefSQL.Value = oSysPreviligeItem.DefSQL
    End Sub

    Private Sub SaveToObj()
        ' CInt throws on empty or non-numeric text, so the three number fields must hold integers
        ' before saving.
        oSysPreviligeItem.PrvItemIndex = CInt(nmPrvItemIndex.Value)
        oSysPreviligeItem.Description = txtDescription.Value
        oSysPreviligeItem.DBFieldIndex = CInt(nmDBFieldIndex.Value)
        oSysPreviligeItem.FormListIndex = CInt(nmFormListIndex.Value)
        oSysPreviligeItem.ValidFlag = ctValidFlag.Value
        oSysPreviligeItem.PrvTableName = txtPrvTableName.Value
        oSysPreviligeItem.PrvFieldName = txtPrvFieldName.Value
        oSysPreviligeItem.PrvFieldType = ctPrvFieldType.Value
        oSysPreviligeItem.DefOperator = ctDefOperator.Value
        oSysPreviligeItem.DefValue = txtDefValue.Value
        oSysPreviligeItem.DefSQL = txtDefSQL.Value
    End Sub

    ''' <summary>
    ''' Returns the placeholder tokens usable in the default value or SQL, one per line, each
    ''' followed by its meaning. Longer tokens get one tab instead of two, so the descriptions
    ''' roughly line up. The last line shows a day offset such as -7 and has no trailing line break.
    ''' </summary>
    Private Function SubMakePrvDesc() As String
        Dim sResult As String
        sResult = "@CurrDate@" + vbTab + vbTab + "当前日期" + vbCrLf
        sResult = sResult + "@CurrDep@" + vbTab + vbTab + "当前登录用户所属的分公司" + vbCrLf
        sResult = sResult + "@CurrUser@" + vbTab + vbTab + "当前登录用户" + vbCrLf
        sResult = sResult + "@CurrUserCompany@" + vbTab + "当前登录用户的所属公司" + vbCrLf
        sResult = sResult + "@CurrWH@" + vbTab + vbTab + "当前用户所属的仓库" + vbCrLf
        sResult = sResult + "@CurrDocLvl@" + vbTab + vbTab + "当前用户DocLevle" + vbCrLf
        sResult = sResult + "@CurrMsgLvl@" + vbTab + vbTab + "当前用户MsgLevle" + vbCrLf
        sResult = sResult + "@CurrSection@" + vbTab + vbTab + "当前用户所属部门" + vbCrLf
        sResult = sResult + "@CurrCity@" + vbTab + vbTab + "当前用户所在城市" + vbCrLf
        sResult = sResult + "@CurrClassNo@" + vbTab + vbTab + "当前用户的ClassNo" + vbCrLf
        sResult = sResult + "@CurrUserFlowCode@" + vbTab + "当前用户的流水号头" + vbCrLf
        sResult = sResult + "@CurrContactNo@" + vbTab + vbTab + "当前用户的对应的联系人编号" + vbCrLf
        sResult = sResult + "@CurrTMSSiteNo@" + vbTab + vbTab + "当前用户的所在站点（动态，初始=当前用户所在城市）" + vbCrLf
        sResult = sResult + "@CurrDepCompanyNo@" + vbTab + "当前用户所属分公司对应的业务对象" + vbCrLf
        sResult = sResult + "@CurrUserDepStdCode@" + vbTab + "当前用户所属分公司的StandarCode" + vbCrLf
        sResult = sResult + "@CurrUserDepPortNo@" + vbTab + "当前用户所属分公司对应的港口编号" + vbCrLf
        sResult = sResult + "@CurrPrvID@" + vbTab + vbTab + "当前用户的PreviligeID" + vbCrLf
        sResult = sResult + "@CurrPrvDoc@" + vbTab + vbTab + "当前用户的PrvDoc" + vbCrLf
        sResult = sResult + "@CurrPrvMsg@" + vbTab + vbTab + "当前用户的PrvMsg" + vbCrLf
        sResult = sResult + "@DateAdd@(-7)" + vbTab + vbTab + "当前日期加减天数"
        Return sResult
    End Function

End Class
