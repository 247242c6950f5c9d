Imports Tatium.AWTruckMain
Imports AWSysBase.SysConst
Partial Public Class MTDriveRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the driver record for one request. Each request builds a new instance, so DoSave
    ''' reloads it from the database by key before copying the form onto it.
    ''' </summary>
    Public oMT As New MTDriver()
    Public lMaintainType As MaintainTypeConstants
    Public strCheckForm As String

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        oMT.SetService(G_objService)
        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))
        ' The maintenance type is read from the query string on every request, postbacks included,
        ' and is passed on after a new record is saved.
        lMaintainType = CInt(G_objService.SB_MyVal(Request("MTType")))
        ' Controls are filled from the record only on the first request. On postback they keep
        ' their posted values, which SaveToObj then reads.
        If Not Page.IsPostBack Then
            If strKey.Length > 0 Then

                If oMT.LoadFromDB(strKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(Server.HtmlEncode(oMT.ErrorMessage))
                End If
            Else

                ' With no key the page starts a new record: both flags are set to 1, the making
                ' date is the current time and the making person is the user parameter 101.
                oMT.ValidFlag = 1
                oMT.DeleteFlag = 1
                oMT.MakingDate = Now
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        Else

        End If

        ' Driver number, making person and making date are locked on every request because the
        ' code sets them, not the user.
        txtDriverNo.Locked = True
        mtMakingPersonNo.Locked = True
        dtMakingDate.Locked = True
        ' The form check text for form 253 goes into a public field that the page markup can read.
        strCheckForm = G_objService.CK_GetFormInputChk(253)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' With a key the existing record is updated. Without one a new record is inserted, and it is
    ''' first given a driver number if it has none.
    ''' </summary>
    Private Function DoSave() As Boolean

        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))
        If strKey.Length > 0 Then

            ' Loading first means columns that are not on the form keep their stored values.
            ' SaveToObj overwrites only the form's fields.
            If oMT.LoadFromDB(strKey) Then
                SaveToObj()
                If oMT.SaveToDB() Then



                Else

                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & strKey
            End If
        Else
            If oMT.DriverNo.Length = 0 Then
                ' The next index for column DriverNo in table MTDriver is requested, with "0001"
                ' passed as the last argument.
                oMT.DriverNo = G_objService.SB_GetNextIndex("MTDriver", "DriverNo", "", "0001")
            End If
            SaveToObj()
            If oMT.SaveToDB() Then

                ' After a successful insert the page is reinitialised with the new driver number
                ' as its key and the maintenance type appended to the query.
                PageAfterSaveInit(oMT.DriverNo, "&MTType=" & CInt(lMaintainType).ToString, 1)

            Else

                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If

    End Function


    ''' <summary>
    ''' Fills each control from the record. The driver number is shown here but never copied back,
    ''' so the form cannot change it.
    ''' </summary>
    Private Sub ShowFrObj()
        txtDriverNo.Value = oMT.DriverNo
        txtRemberCode.Value = oMT.RemberCode
        ctValidFlag.Value = oMT.ValidFlag
        mtObjectNo.Value = oMT.ObjectNo
        txtDriverNameC.Value = oMT.DriverNameC
        txtDriverNameE.Value = oMT.DriverNameE
        mtDepartmentNo.Value = oMT.DepartmentNo
        mtMakingPersonNo.Value = oMT.MakingPersonNo
        dtMakingDate.Value = oMT.MakingDate
        txtStandarCode.Value = oMT.StandarCode
        mtEmployeeNo.Value = oMT.EmployeeNo
        mtSectionNo.Value = oMT.SectionNo
        txtNote.Value = oMT.Note
        txtIDCode.Value = oMT.IDCode
        txtMobile.Value = oMT.Mobile
        txtAddress.Value = oMT.Address
        txtEmail.Value = oMT.EMail
        txtIDAddress.Value = oMT.IDAddress
        dtWorkDate.Value = oMT.WorkDate
        dtBirthDate.Value = oMT.BirthDate
        lMarrigeType.Value = oMT.MarrigeType
        txtProfession.Value = oMT.Profession
        txttel.Value = oMT.Tel


    End Sub

    ''' <summary>
    ''' Reads the controls into the record and leaves DriverNo as it was loaded or as DoSave
    ''' assigned it.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.RemberCode = txtRemberCode.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.ObjectNo = mtObjectNo.Value
        oMT.DriverNameC = txtDriverNameC.Value
        oMT.DriverNameE = txtDriverNameE.Value
        oMT.DepartmentNo = mtDepartmentNo.Value
        oMT.MakingPersonNo = mtMakingPersonNo.Value
        oMT.MakingDate = dtMakingDate.Value
        oMT.StandarCode = txtStandarCode.Value
        oMT.EmployeeNo = mtEmployeeNo.Value
        oMT.SectionNo = mtSectionNo.Value
        oMT.Note = txtNote.Value
        oMT.IDCode = txtIDCode.Value
        oMT.Mobile = txtMobile.Value
        oMT.Address = txtAddress.Value
        oMT.EMail = txtEmail.Value
        oMT.IDAddress = txtIDAddress.Value
        oMT.WorkDate = dtWorkDate.Value
        oMT.BirthDate = dtBirthDate.Value
        oMT.MarrigeType = lMarrigeType.Value
        oMT.Profession = txtProfession.Value
        oMT.Tel = txttel.Value
    End Sub

    ''' <summary>
    ''' Passes id 1416 with the record to the page's object check, then to its form check.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1416, oMT)
        PageChkPrvForm(1416)

    End Sub

End Class
