Imports System.Web.UI
Imports AWSysBase.SysConst
Imports Tatium.AWSysScript
Imports Tatium.AWTruckMain
''' <summary>
''' Page for one address contact record. If the MainKey query value is above 0, the page edits that
''' stored contact. Otherwise it creates a new contact, and when OBLID is above 0 it links the new
''' contact to that address.
''' </summary>
Public Class TsObjAddressReccontact
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by Page_Load, DoSave, ShowFrObj and SaveToObj. A fresh instance is built on each
    ''' request, so it holds data only after LoadFromDB or SaveToObj runs in that request.
    ''' </summary>
    Public oTsObjAddressContact As New Tatium.AWTruckMain.TsObjAddressContact
    Public lFormType, lTsObjAddressID As Integer
    Dim lKey As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both query values go through SB_MyVal and then CInt. A key of 0 or less selects the
        ' new-record path here and in DoSave.
        lTsObjAddressID = CInt(G_objService.SB_MyVal(Request("OBLID")))
        lKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        Dim objState As SysObjStatusConstants
        ' The form is filled only on the first request. On a postback the controls keep their
        ' posted values, and SaveToObj reads those values.
        If Not IsPostBack Then
            '非空,Load数据载入
            If lKey > 0 Then
                oTsObjAddressContact.SetService(G_objService)
                ' If the load fails, the error text is kept and also written to the response, and
                ' the form fields stay unfilled.
                If oTsObjAddressContact.LoadFromDB(lKey) Then
                    objState = SysObjStatusConstants.scsNew
                    ViewState("VS_ObjStatus") = objState
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oTsObjAddressContact.ErrorMessage
                    Response.Write(oTsObjAddressContact.ErrorMessage)

                End If
            Else
                ' A new record shows the current time and the value from LG_GetParaStr(101) in the
                ' form. SaveToObj later reads these back from the controls when the record is
                ' saved.
                oTsObjAddressContact.MakingDate = Now()
                oTsObjAddressContact.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        End If
        m_lInputChkIdx = 10
        mtContactNo.SelPara = "ContactNo"
        '保存判断
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' On the first request this runs after the load, so the object check sees loaded data. On
        ' a postback it sees the unloaded object.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        ' The keys are read again from the request because the page object and its fields do not
        ' survive between requests.
        lKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        lTsObjAddressID = CInt(G_objService.SB_MyVal(Request("OBLID")))

        oTsObjAddressContact.SetService(G_objService)
        If lKey > 0 Then
            ' The stored record is reloaded and then overwritten with the form values, so any
            ' property not on the form keeps its stored value.
            If oTsObjAddressContact.LoadFromDB(lKey) Then
                SaveToObj()
                oTsObjAddressContact.ObjStatus = SysObjStatusConstants.scsNew
                If oTsObjAddressContact.SaveToDB() Then
                    Response.Write("<script>alert('" + "Save Successfully!" + "'); G_DialogClose();</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" + oTsObjAddressContact.ErrorMessage

                End If
            Else
                m_strErrorMsg = "Load Data Error!" + oTsObjAddressContact.ErrorMessage
            End If
        Else
            ' New path: nothing is loaded. The address link is set only when OBLID is above 0.
            SaveToObj()
            If lTsObjAddressID > 0 Then
                oTsObjAddressContact.TsObjAddressID = lTsObjAddressID
            End If
            If oTsObjAddressContact.SaveToDB Then

                ' After the insert, the parent address row gets the new contact ID and its phone
                ' and mobile numbers. Single quotes are doubled, so O'Neil is written as O''Neil
                ' inside the SQL literal.
                Dim str = ""
                str = ""
                str += vbCrLf + "Update "
                str += vbCrLf + vbTab + "TsObjAddress"
                str += vbCrLf + "set "
                str += vbCrLf + vbTab + "AddressContact='" + CStr(oTsObjAddressContact.TsObjAddressContactID) + "'"
                str += vbCrLf + vbTab + ",AddressTel='" + Replace(oTsObjAddressContact.ContactTel, "'", "''") + "'"
                str += vbCrLf + vbTab + ",AddressMobile='" + Replace(oTsObjAddressContact.ContactMobile, "'", "''") + "'"
                str += vbCrLf + "Where "
                str += vbCrLf + vbTab + "ObjAddressID=" + CStr(lTsObjAddressID)
                ' The result of this update is not checked, and the success script runs next
                ' either way.
                G_objService.DB_ExecUpdateSQL(str, False)
                Response.Write("<script>alert('" + "Save Successfully!" + "'); G_DialogClose();</script>")
            Else
                m_strErrorMsg = "Save Data Error!" + oTsObjAddressContact.ErrorMessage
            End If
        End If
    End Function
    ''' <summary>
    ''' ShowFrObj and SaveToObj copy the same ten fields in opposite directions, so a new field must
    ''' be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        mtContactNo.Value = oTsObjAddressContact.ContactNo
        txtContactName.Value = oTsObjAddressContact.ContactName
        txtContactTel.Value = oTsObjAddressContact.ContactTel
        txtContactMail.Value = oTsObjAddressContact.ContactMail
        txtContactMobile.Value = oTsObjAddressContact.ContactMobile
        conContactType.Value = oTsObjAddressContact.ContactType
        dtMakingDate.Value = oTsObjAddressContact.MakingDate
        mtMakingPersonNo.Value = oTsObjAddressContact.MakingPersonNo
        conValidFlag.Value = oTsObjAddressContact.ValidFlag
        conDeleteFlag.Value = oTsObjAddressContact.DeleteFlag
    End Sub
    Private Sub SaveToObj()
        oTsObjAddressContact.ContactNo = mtContactNo.Value
        oTsObjAddressContact.ContactName = txtContactName.Value
        oTsObjAddressContact.ContactTel = txtContactTel.Value
        oTsObjAddressContact.ContactMail = txtContactMail.Value
        oTsObjAddressContact.ContactMobile = txtContactMobile.Value
        oTsObjAddressContact.ContactType = conContactType.Value
        oTsObjAddressContact.MakingDate = dtMakingDate.Value
        oTsObjAddressContact.MakingPersonNo = mtMakingPersonNo.Value
        oTsObjAddressContact.ValidFlag = conValidFlag.Value
        oTsObjAddressContact.DeleteFlag = conDeleteFlag.Value
    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(1011602, oTsObjAddressContact)
        PageChkPrvForm(1011602)
    End Sub
End Class
