Imports System.Data.SqlClient
Imports Tatium.AWSysPrevlige.MTEmployee
Imports AWSysBase


''' <summary>
''' Edits the employee record named by MainKey, or creates one whose ClassNo defaults to the
''' LicenseCode request value. On the first request Page_Load either loads the record or fills
''' defaults, and ShowFrObj and SaveToObj copy the same thirteen fields between oMT and the
''' controls. BtnSave requires a department and an employee number before DoSave, which reloads an
''' existing record before overwriting it, or saves a new one with fixed EmployeeType and UserType.
''' </summary>
Public Class MTEmployeeDriverRec
    Inherits AWWebSvrCtl.SysPageBase

    Public oMT As New Tatium.AWSysPrevlige.MTEmployee
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants
    Dim strLicenseCode As String = ""

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strLoadKey As String
        oMT.SetService(G_objService)

        ''Put user code to initialize the page here
        strLoadKey = G_objService.SB_MyTrim(Request("MainKey")) ''Management ID
        lMaintainType = G_objService.SB_MyVal(Request("MTType"))
        strLicenseCode = G_objService.SB_MyTrim(Request("LicenseCode"))
        ' This runs on every request, postbacks too, and Exit Sub also skips the save button
        ' captions and the employee number lock set below.
        If strLicenseCode = "@PARA1@" Then
            m_strErrorMsg = "车辆信息错误，请确认是否是有效数据"
            Response.Write("车辆信息错误，请确认是否是有效数据")
            Exit Sub
        End If

        ' Only the first request fills the controls. On a postback they keep the posted values,
        ' which SaveToObj later reads.
        If Not IsPostBack Then
            If (strLoadKey.Length > 0) Then
                If (oMT.LoadFromDB(strLoadKey)) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(System.Web.HttpUtility.HtmlEncode(oMT.ErrorMessage))
                End If
            Else
                ' New record defaults: login parameters 100 and 101 give the department and maker,
                ' the date is now, and ClassNo is the license code.
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                oMT.MakingDate = Now()
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oMT.ClassNo = strLicenseCode
                ShowFrObj()
            End If
        End If

        ' This runs on every request, so the employee number of an existing record stays locked
        ' after postbacks.
        If (strLoadKey.Length > 0) Then txtEmployeeNo.Locked = True

        m_lInputChkIdx = 11

        ''Display Form Command button Caption from table record(Field Master)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) ''卡片分页放一个保存和新增按钮.和脚本
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick


        ' The message is field caption 50261100, and JavaScriptStringEncode keeps quotes in it
        ' from ending the alert's string literal.
        If (Me.mtDepartmentNo.Value.Length = 0) Then  ''合并 2011-02-16
            m_strErrorMsg = G_objService.DB_GetFieldCaption(50261100)
            Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            Exit Sub
        End If

        If txtEmployeeNo.Value.Length <= 0 Then Response.Write("<script >alert('职工编号不能为空！');</script>") : Exit Sub ''保存 出错 问题  CG007
        DoSave()
    End Sub

    ''插入或更新
    Private Function DoSave() As Boolean
        Dim strLoadKey As String = G_objService.SB_MyTrim(Request("MainKey")) '' Management Id 

        If (strLoadKey.Length > 0) Then
            ' Loading first means fields the form does not cover keep their stored values, since
            ' SaveToObj overwrites only its thirteen.
            If (oMT.LoadFromDB(strLoadKey)) Then
                SaveToObj()
                If Not oMT.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                    Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(Me.m_strErrorMsg) + "');</script>")
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strLoadKey)
                Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(Me.m_strErrorMsg) + "');</script>")
            End If
        Else
            ' EmployeeType and UserType are fixed here rather than taken from the form.
            SaveToObj()
            oMT.EmployeeType = 1048576
            oMT.UserType = 2
            If (oMT.SaveToDB) Then
                Response.Write("<script >alert('保存成功！');</script>")
                ' The extra query part carries the maintain type as a number, so lMaintainType 3
                ' gives &MTType=3.
                Me.PageAfterSaveInit(oMT.EmployeeNo, "&MTType=" & CInt(lMaintainType).ToString, 1)
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(Me.m_strErrorMsg) + "');</script>")
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills the same thirteen controls that SaveToObj reads back. For a new record mtClassNo shows
    ''' the license code.
    ''' </summary>
    Private Sub ShowFrObj()
        txtEmployeeNo.Value = oMT.EmployeeNo
        ctValidFlag.Value = oMT.ValidFlag                       ''有效标识
        txtEmployeeNameC.Value = oMT.EmployeeNameC              ''职工姓名（中文）
        txtEmployeeNameE.Value = oMT.EmployeeNameE              ''职工姓名（英文）
        txtRemberCode.Value = oMT.RemberCode                    ''记忆码
        txtMobile.Value = oMT.Mobile                            ''手机
        txtTel.Value = oMT.Tel                                  ''电话
        txtEMail.Value = oMT.EMail                              ''邮箱
        mtClassNo.Value = oMT.ClassNo                           ''车队
        txtIDCode.Value = oMT.IDCode                            ''身份证号
        mtMTCustomerNo.Value = oMT.MTCustomerNo                 ''客户编号
        txtStandarCode.Value = oMT.StandarCode
        mtDepartmentNo.Value = oMT.DepartmentNo                 ''所属部门
    End Sub

    Private Sub SaveToObj()
        oMT.EmployeeNo = txtEmployeeNo.Value                    ''职工编号
        oMT.ValidFlag = ctValidFlag.Value                       ''有效标识
        oMT.EmployeeNameC = txtEmployeeNameC.Value              ''职工姓名（中文）
        oMT.EmployeeNameE = txtEmployeeNameE.Value              ''职工姓名（英文）
        oMT.RemberCode = txtRemberCode.Value                    ''记忆码
        oMT.Mobile = txtMobile.Value                            ''手机
        oMT.Tel = txtTel.Value                                  ''电话
        oMT.EMail = txtEMail.Value                              ''邮箱
        oMT.ClassNo = mtClassNo.Value                           ''车辆编号
        oMT.IDCode = txtIDCode.Value                            ''身份证号
        oMT.MTCustomerNo = mtMTCustomerNo.Value                 ''客户编号
        oMT.StandarCode = txtStandarCode.Value
        oMT.DepartmentNo = mtDepartmentNo.Value                 ''所属部门

    End Sub

    ''' <summary>
    ''' Checks object-level privilege for oMT, then page-level privilege, both with index 1404.
    ''' </summary>
    Private Sub PrvCheck()
        Me.PageChkPrvObject(1404, oMT)
        Me.PageChkPrvForm(1404)

    End Sub

End Class
