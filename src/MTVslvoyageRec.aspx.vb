' Edits a single vessel voyage port record, or adds one, through a VslvoyagePort object. On the
' first request Page_Load either loads the record given by m_lKeyID or fills in default dates, and
' ShowFrObj then copies the object into the form controls. On save, SaveToObj copies the controls
' back into the object and SaveToDB writes it. In edit mode the record is reloaded before that
' copy.
Imports AWSvcMain
Imports AWSysBase
Public Class MTVslvoyageRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Created anew with each page instance, so on a postback it holds nothing until LoadFromDB or
    ''' SaveToObj fills it.
    ''' </summary>
    Public oVslvoyagePort As New VslvoyagePort

    Public lVslvoyagePortID As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意:以下占位符声明是 Web 窗体设计器所必需的。
        '不要删除或移动它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oVslvoyagePort.SetService(G_objService)
        ' Read from the MainKey request value on every load, postbacks included.
        lVslvoyagePortID = G_objService.SB_MyVal(Request("MainKey"))

        If Not IsPostBack Then
            ' A positive m_lKeyID means edit an existing record; zero or less means add a new one.
            If m_lKeyID > 0 Then '修改
                If oVslvoyagePort.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' On a failed load the error is kept and also written to the response, and the
                    ' controls are left unfilled.
                    m_strErrorMsg = "Load Data Error!" & oVslvoyagePort.ErrorMessage
                    Response.Write(oVslvoyagePort.ErrorMessage)
                End If
            Else '添加
                oVslvoyagePort.SetService(G_objService)

                ' A new record starts with all five dates set to the current time, so each date
                ' control shows a value.
                oVslvoyagePort.PortOpenDate = Now()
                oVslvoyagePort.PortCutDate = Now()
                oVslvoyagePort.AnchorDate = Now()
                oVslvoyagePort.ETDDate = Now()
                oVslvoyagePort.ATDDate = Now()

                ShowFrObj()
            End If

        Else

        End If

        ' Runs on every request, so the caption, tooltip and both SelPara settings are still in
        ' place after a save postback.
        BtnSave.Value = "保存" : BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004018)
        mtPortReginNo.SelPara = "PortReginNo"
        mtCarrierNo.SelPara = "CarrierNo"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then '修改
            ' The record is reloaded first because the object is fresh on this request; properties
            ' with no control then keep their stored values.
            If oVslvoyagePort.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oVslvoyagePort.SaveToDB Then
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.objOKNoEdit
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oVslvoyagePort.ObjStatus) & "Save Data Error!" & oVslvoyagePort.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oVslvoyagePort.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else '添加
            SaveToObj()
            If oVslvoyagePort.SaveToDB Then
                ' After an insert, the new VslvoyagePortID is handed to PageAfterSaveInit.
                PageAfterSaveInit(oVslvoyagePort.VslvoyagePortID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oVslvoyagePort.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' SaveToObj reverses this copy over the same fields, so a field added here needs a matching
    ''' line there.
    ''' </summary>
    Private Sub ShowFrObj()
        txtIMOCode.Value = oVslvoyagePort.IMOCode
        txtVessleCode.Value = Me.oVslvoyagePort.VessleCode
        txtVessleNameE.Value = Me.oVslvoyagePort.VessleNameE
        txtVoyage.Value = Me.oVslvoyagePort.Voyage
        txtCarrierCode.Value = Me.oVslvoyagePort.CarrierCode
        mtPortReginNo.Value = Me.oVslvoyagePort.PortReginNo
        dtPortOpenDate.Value = Me.oVslvoyagePort.PortOpenDate
        dtPortCutDate.Value = Me.oVslvoyagePort.PortCutDate
        dtAnchorDate.Value = Me.oVslvoyagePort.AnchorDate
        dtETDDate.Value = Me.oVslvoyagePort.ETDDate
        dtATDDate.Value = Me.oVslvoyagePort.ATDDate

        mtCarrierNo.Value = Me.oVslvoyagePort.CarrierNo
        txtPortReginName.Value = Me.oVslvoyagePort.PortReginName
    End Sub

    Private Sub SaveToObj()
        oVslvoyagePort.IMOCode = txtIMOCode.Value
        Me.oVslvoyagePort.VessleCode = txtVessleCode.Value
        Me.oVslvoyagePort.VessleNameE = txtVessleNameE.Value
        Me.oVslvoyagePort.Voyage = txtVoyage.Value
        Me.oVslvoyagePort.CarrierCode = txtCarrierCode.Value
        Me.oVslvoyagePort.PortReginName = txtPortReginName.Value
        Me.oVslvoyagePort.PortOpenDate = dtPortOpenDate.Value
        Me.oVslvoyagePort.PortCutDate = dtPortCutDate.Value
        Me.oVslvoyagePort.AnchorDate = dtAnchorDate.Value
        Me.oVslvoyagePort.ETDDate = dtETDDate.Value
        Me.oVslvoyagePort.ATDDate = dtATDDate.Value

        Me.oVslvoyagePort.CarrierNo = mtCarrierNo.Value
        oVslvoyagePort.PortReginNo = Me.mtPortReginNo.Value
    End Sub

    ''' <summary>
    ''' Runs the object-level check and then the form-level check, both with 0.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oVslvoyagePort)
        PageChkPrvForm(0)
    End Sub
End Class
