' Loads one privilege record, keyed by the MainKey request value, and lets the user edit its
' ObjTypePrv value through chkObjTypeIdx. Page_Load sets lPrvID and gives oPrv its service on
' every request. The save handler runs after Page_Load and relies on both.
Imports AWSysBase.SysConst.PrvFormOperatorConstants
Public Class SysPrvSystem
    Inherits AWWebSvrCtl.SysPageBase
    Dim lPrvFromIdx As Integer = -1
    Dim lPrvValue As AWSysBase.SysConst.PrvFormOperatorConstants = AWSysBase.SysConst.PrvFormOperatorConstants.DeleteVisible
    Public strAttSQL As String = ""
    Public lPrvID As Integer
    Dim oPrv As New Tatium.AWSysPrevlige.SysPrevilige

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This is parsed on postbacks too, because BtnSave_ServerClick reads lPrvID and has no
        ' other source for the key.
        lPrvID = G_objService.SB_MyVal(Request("MainKey"))
        oPrv.SetService(G_objService)
        If Not IsPostBack Then
            ' Only the first load fills the field; on postback it keeps the posted value. A failed
            ' load returns early, so the caption and tab setup below are skipped for that request.
            If oPrv.LoadFromDB(lPrvID) = False Then
                m_strErrorMsg = "Load Data Error!"
                Return
            End If
            chkObjTypeIdx.Value = oPrv.ObjTypePrv
        End If
        '传入参数    顺序号   0= 传入主键号
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        CtlTabExt1.FormPageIndex = 90000
        ' The record key is passed to the tab control as parameter 0.
        CtlTabExt1.TabPara(0) = CStr(lPrvID)
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' A key of zero or less means no record to save, so the click does nothing.
        If lPrvID <= 0 Then Exit Sub
        ' The record is reloaded before saving, so only ObjTypePrv changes and every other
        ' property keeps its stored value.
        If oPrv.LoadFromDB(lPrvID) = False Then
            m_strErrorMsg = "Load Data Error!"
            Exit Sub
        End If

        oPrv.ObjTypePrv = chkObjTypeIdx.Value

        If oPrv.SaveToDB() Then
            chkObjTypeIdx.Value = oPrv.ObjTypePrv
        Else
            m_strErrorMsg = "Save Data Error!"
        End If


    End Sub
End Class
