' Edit page for one liner record. The MainKey request value decides between loading and updating
' an existing record or inserting a new one. ShowFrObj fills the form from oMTLiner, and SaveToObj
' copies the form back before SaveToDB. Unlike the container-type page, a new liner's number is
' generated on the server at save time instead of being typed in.
Imports System.Web.UI
Imports AWSysBase.SysConst
Imports AWSysBase.SysConst.SysObjStatusConstants
Imports AWSvcMain
Imports AWWebSvrCtl

Public Class TMSMTLinerRec
    Inherits SysPageBase
    Public strKey As String
    Public oMTLiner As New MTLiner
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMTLiner.SetService(G_objService)
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            If strKey.Length > 0 Then
                If oMTLiner.LoadFromDB(strKey) Then
                    txtLinerNo.Locked = True
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMTLiner.ErrorMessage
                    Response.Write(oMTLiner.ErrorMessage)
                End If
            Else
                ' A new record opens with LinerType 1 preselected in ctLinerType.
                oMTLiner.LinerType = 1
                ShowFrObj()
            End If
        Else
        End If
        'Check for input Validation
        m_lInputChkIdx = 45858
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If strKey.Length > 0 Then
            ' Reloading before copying the form keeps any stored fields that SaveToObj does not
            ' set.
            If oMTLiner.LoadFromDB(strKey) Then
                SaveToObj()
                If oMTLiner.SaveToDB Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.Read
                Else
                    m_strErrorMsg = "objStatus=" & System.Convert.ToString(oMTLiner.ObjStatus) & "Save Data Error!" & oMTLiner.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTLiner.ErrorMessage & "Key=" & System.Convert.ToString(strKey)
            End If
        Else
            SaveToObj()
            ' Liner对象编号为自动生成
            oMTLiner.LinerNo = G_objService.FL_GenerateFlowNo(SysModuleNo.SysMgr, "")
            If oMTLiner.SaveToDB Then
                ' The generated number becomes the page key, and the number field is then locked,
                ' as it is for a loaded record.
                PageAfterSaveInit(oMTLiner.LinerNo, "", 0)
                txtLinerNo.Locked = True
            Else

                m_strErrorMsg = "Save Data Error!" & oMTLiner.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        txtLinerNo.Value = oMTLiner.LinerNo
        txtRemberCode.Value = oMTLiner.RemberCode
        ctValidFlag.Value = oMTLiner.ValidFlag
        txtLinerNameC.Value = oMTLiner.LinerNameC
        ctLinerType.Value = oMTLiner.LinerType
        txtLinerNameE.Value = oMTLiner.LinerNameE
        txtStandarCode.Value = oMTLiner.StandarCode
        txtNote.Value = oMTLiner.Note
        ' 固定为船公司
        ctClassNo.Value = 2
    End Sub

    Private Sub SaveToObj()
        oMTLiner.LinerNo = txtLinerNo.Value
        oMTLiner.RemberCode = txtRemberCode.Value
        oMTLiner.ValidFlag = ctValidFlag.Value
        oMTLiner.LinerNameC = txtLinerNameC.Value
        oMTLiner.LinerType = ctLinerType.Value
        oMTLiner.LinerNameE = txtLinerNameE.Value
        oMTLiner.StandarCode = txtStandarCode.Value
        oMTLiner.Note = txtNote.Value
        ' ClassNo is stored as text taken from ctClassNo, which ShowFrObj sets to 2 on first
        ' display.
        oMTLiner.ClassNo = CStr(ctClassNo.Value)
    End Sub
End Class
