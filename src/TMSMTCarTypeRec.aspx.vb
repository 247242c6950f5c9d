' Edit page for one container-type record. On first display Page_Load loads the record named by
' the MainKey request value into the form through ShowFrObj, or shows an empty form when there is
' no key. BtnSave_ServerClick copies the form into the shared oContainertype object with SaveToObj
' and writes it with SaveToDB. Because Page_Load runs before the click handler, strKey is set
' again on each postback and decides whether the save updates or inserts.
Imports System.Web.UI
Imports AWSysBase.SysConst
Imports AWSysBase.SysConst.SysObjStatusConstants
Imports AWSvcMain
Imports AWWebSvrCtl

Public Class TMSMTCarTypeRec
    Inherits SysPageBase
    Public strKey As String
    Public oContainertype As New MTContainerType
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oContainertype.SetService(G_objService)
        ' This is read on every request, postbacks included, so the save handler sees the same
        ' key; an empty key means a new record.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            ' The key goes into the object before loading, so an empty key leaves a blank number
            ' in the new-record form.
            oContainertype.ContainerTypeNo = strKey
            If strKey.Length > 0 Then
                If oContainertype.LoadFromDB(strKey) Then
                    ' The number is locked so that the value SaveToObj copies back matches the key
                    ' the record was loaded with.
                    txtContainerTypeNo.Locked = True
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oContainertype.ErrorMessage
                    Response.Write(oContainertype.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
        End If
        ' These are set on every request, postbacks included, so the three dimension fields call
        ' the client-side OnCheckAmount handler on each key release.
        nmConLength.AttEvents = "onkeyup|OnCheckAmount()"
        nmConWidth.AttEvents = "onkeyup|OnCheckAmount()"
        nmConHeight.AttEvents = "onkeyup|OnCheckAmount()"
        'Check for input Validation
        m_lInputChkIdx = 45857
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If strKey.Length > 0 Then
            ' The record is reloaded first, so fields that SaveToObj does not copy, such as
            ' ConInnerType, keep their stored values while the form values overwrite the rest.
            If oContainertype.LoadFromDB(strKey) Then
                SaveToObj()
                If oContainertype.SaveToDB Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.Read
                Else
                    m_strErrorMsg = "objStatus=" & System.Convert.ToString(oContainertype.ObjStatus) & "Save Data Error!" & oContainertype.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oContainertype.ErrorMessage & "Key=" & System.Convert.ToString(strKey)
            End If
        Else
            ' New records get ConInnerType 1. SaveToObj never sets it, so this value reaches
            ' SaveToDB.
            oContainertype.ConInnerType = 1
            SaveToObj()
            If oContainertype.SaveToDB Then
                ' The number saved here is the one typed into txtContainerTypeNo, and it is passed
                ' on as the new page key.
                PageAfterSaveInit(oContainertype.ContainerTypeNo, "", 0)
                txtContainerTypeNo.Locked = True
            Else

                m_strErrorMsg = "Save Data Error!" & oContainertype.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        txtContainerTypeNo.Value = oContainertype.ContainerTypeNo
        txtRemberCode.Value = oContainertype.RemberCode
        ctValidFlag.Value = oContainertype.ValidFlag
        txtContainerTypeNameC.Value = oContainertype.ContainerTypeNameC
        txtStandarCode.Value = oContainertype.StandarCode
        ' The numeric controls hold Double values, so each stored measure is converted with CDbl
        ' before display.
        nmConCapacity.Value = CDbl(oContainertype.ConCapacity)
        nmConMaxWT.Value = CDbl(oContainertype.ConMaxWT)
        nmConWeight.Value = CDbl(oContainertype.ConWeight)
        nmConLength.Value = CDbl(oContainertype.ConLength)
        nmConWidth.Value = CDbl(oContainertype.ConWidth)
        nmConHeight.Value = CDbl(oContainertype.ConHeight)
        txtOuterLen.Value = oContainertype.OuterLen
        txtOuterWid.Value = oContainertype.OuterWid
        txtOuterHei.Value = oContainertype.OuterHei
        txtNote.Value = oContainertype.Note
    End Sub

    Private Sub SaveToObj()
        oContainertype.ContainerTypeNo = txtContainerTypeNo.Value
        oContainertype.RemberCode = txtRemberCode.Value
        oContainertype.ValidFlag = ctValidFlag.Value
        oContainertype.ContainerTypeNameC = txtContainerTypeNameC.Value
        oContainertype.StandarCode = txtStandarCode.Value
        oContainertype.ConCapacity = nmConCapacity.Value
        oContainertype.ConMaxWT = nmConMaxWT.Value
        oContainertype.ConWeight = nmConWeight.Value
        oContainertype.ConLength = nmConLength.Value
        oContainertype.ConWidth = nmConWidth.Value
        oContainertype.ConHeight = nmConHeight.Value
        oContainertype.OuterLen = txtOuterLen.Value
        oContainertype.OuterWid = txtOuterWid.Value
        oContainertype.OuterHei = txtOuterHei.Value
        oContainertype.Note = txtNote.Value
    End Sub

    Private Sub PrvCheck()
        '检查权限，并初始化个性化信息
        PageChkPrvObject(SysMgrObjectConstants.ContainerType, oContainertype)
        PageChkPrvForm(0)
    End Sub
End Class
