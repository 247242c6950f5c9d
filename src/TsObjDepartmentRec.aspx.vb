Imports System.Web.UI
Imports Tatium.AWSysScript
''' <summary>
''' Page that edits one department record. The key comes from the base page's m_lKeyID: above 0
''' means edit, otherwise a new record is made for the ObjNo query value.
''' </summary>
Public Class TsObjDepartmentRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected oTsDep As New AWFMSMain.TsObjDepartment
    Private strObjNo As String = ""

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service is attached before PrvCheck and before any load, because the object is new
        ' on each request.
        oTsDep.SetService(G_objService)
        PrvCheck()
        If Not IsPostBack Then
            ' This field does not survive a postback, so the save handler reads ObjNo from the
            ' request again.
            strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))
            If m_lKeyID > 0 Then
                If oTsDep.LoadFromDB(m_lKeyID) Then
                    '载入成功
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oTsDep.ErrorMessage
                    Response.Write(oTsDep.ErrorMessage)
                End If
            Else
                '第一次加载画面
                ShowFrObj()
            End If
        Else
            '有过程刷新
        End If
        '保存判断
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' The stored row is reloaded before the form values are copied onto it, so properties
            ' not on the form keep their stored values.
            If oTsDep.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oTsDep.SaveToDB Then
                    ' On success the status is kept in ViewState and the browser window is closed
                    ' by script.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.scsNew
                    Response.Write("<script>window.close();</script>")
                Else
                    ' The numeric ObjStatus is placed in front of the error text so the message
                    ' shows the state the save failed in.
                    m_strErrorMsg = "objStatus=" + Convert.ToString(CInt(oTsDep.ObjStatus)) + "Save Data Error!" + oTsDep.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oTsDep.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            oTsDep.ObjectNo = G_objService.SB_MyTrim(Request("ObjNo")) ' a new row belongs to the object the page was opened for
            If oTsDep.SaveToDB Then
                Response.Write("<script>window.close();</script>")
            Else
                m_strErrorMsg = "Save Data Error!" + oTsDep.ErrorMessage
            End If

        End If
    End Sub
    ''' <summary>
    ''' ShowFrObj and SaveToObj move the same five fields in opposite directions, so they must be
    ''' changed together.
    ''' </summary>
    Private Sub ShowFrObj()
        mtDepartmentNo.Value = oTsDep.DepartmentNo
        txtAPU8Code.Value = oTsDep.APU8Code
        txtARU8Code.Value = oTsDep.ARU8Code
        txtT3CostItemCode.Value = oTsDep.T3CostItemCode
        txtT3InItiemCode.Value = oTsDep.T3InItiemCode

    End Sub
    Private Sub SaveToObj()
        oTsDep.DepartmentNo = mtDepartmentNo.Value
        oTsDep.APU8Code = txtAPU8Code.Value
        oTsDep.ARU8Code = txtARU8Code.Value
        oTsDep.T3CostItemCode = txtT3CostItemCode.Value
        oTsDep.T3InItiemCode = txtT3InItiemCode.Value

    End Sub

    Private Sub PrvCheck()
        ' Privilege id 0 is used for both the object check and the form check.
        PageChkPrvObject(0, oTsDep)
        PageChkPrvForm(0)
    End Sub

End Class
