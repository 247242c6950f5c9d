' Edits one EDI object record through a web form, keyed by the MainKey request value parsed with
' SB_MyVal. On the first request, a positive key loads the record into the controls through
' ShowFrObj; otherwise the controls get the new object's values. The save handler reloads the
' record for a positive key, copies the controls back with SaveToObj and writes it. When the key
' is zero or less, it saves a fresh object instead. Failures are left in m_strErrorMsg rather than
' thrown.
Partial Public Class SysEDIObjectRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oSysEDIObject As New Tatium.AWSysPrevlige.SysEDIObject
    Private lKey As Integer
    Private lID As String
    Private strCustomerNo As String
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Request values are read on every request, including the postback that raises
        ' BtnSave_ServerClick, and Load runs before control events, so lKey is already set when
        ' the save handler checks it.
        lID = G_objService.SB_MyTrim(Request("MainID"))
        lKey = G_objService.SB_MyVal(Request("MainKey"))
        strCustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))
        oSysEDIObject.SetService(G_objService)
        If Not IsPostBack Then
            If lKey > 0 Then
                If oSysEDIObject.LoadFromDB(lKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oSysEDIObject.ErrorMessage
                    Response.Write(oSysEDIObject.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        End If

    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If lKey > 0 Then
            If oSysEDIObject.LoadFromDB(lKey) Then
                SaveToObj()
                If Not oSysEDIObject.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oSysEDIObject.ErrorMessage
                End If

            Else
                m_strErrorMsg = "objStatus=" & Convert.ToString(oSysEDIObject.ObjStatus) & "Save Data Error!" & oSysEDIObject.ErrorMessage
            End If
        Else
            ' With no key, SaveToDB runs on an object that holds only the posted values, and
            ' unlike the constant-type page, no follow-up step runs after a successful save.
            SaveToObj()
            If oSysEDIObject.SaveToDB() Then
            Else
                m_strErrorMsg = "Save Data Error!" & oSysEDIObject.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        nmEDIObjectID.Value = oSysEDIObject.EDIObjectID
        nmEDIRuleIdx.Value = oSysEDIObject.EDIRuleIdx
        txtEDIDesc.Value = oSysEDIObject.EDIDesc
        ctEDIType.Value = oSysEDIObject.EDIType
        mtObjectNo.Value = oSysEDIObject.ObjectNo
        txtRowStart.Value = oSysEDIObject.RowStart
        mtMakingPersonNo.Value = oSysEDIObject.MakingPersonNo
        dtMakingDate.Value = oSysEDIObject.MakingDate
        ctExcelType.Value = oSysEDIObject.ExcelType
        ctValidFlag.Value = oSysEDIObject.ValidFlag

    End Sub

    Private Sub SaveToObj()
        oSysEDIObject.EDIObjectID = nmEDIObjectID.Value
        oSysEDIObject.EDIRuleIdx = nmEDIRuleIdx.Value
        oSysEDIObject.EDIDesc = txtEDIDesc.Value
        oSysEDIObject.EDIType = ctEDIType.Value
        oSysEDIObject.ObjectNo = mtObjectNo.Value
        oSysEDIObject.RowStart = txtRowStart.Value
        oSysEDIObject.MakingPersonNo = mtMakingPersonNo.Value
        oSysEDIObject.MakingDate = dtMakingDate.Value
        oSysEDIObject.ExcelType = ctExcelType.Value
        oSysEDIObject.ValidFlag = ctValidFlag.Value

    End Sub
End Class
