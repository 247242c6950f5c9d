' Code-behind for a web form that edits one inbound item detail record through a WMSInItemDtl
' object. On the first request it loads the record for the page key, or prepares a new one stamped
' with the current time, and copies its fields into the controls. On save it copies the controls
' back into the object and writes it to the database. New records are tied to the FatherKey
' request value, and a permission check runs on every load.
Imports System.Web
Imports System.Web.ApplicationServices
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.Page
Imports AWSysBase
Imports AWSysBase.SysConst
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWWMSMain


Partial Public Class WMSInItemDtlRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new instance is created on each request, so the save handler must reload it from the
    ''' database rather than rely on the object filled during an earlier load.
    ''' </summary>
    Public oWMSInItemDtl As New WMSInItemDtl
    '订单 FatherKey
    Public lFatherKey As Int32
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oWMSInItemDtl.SetService(G_objService)
        ' This is read on every request, postbacks included, because Page_Load runs before
        ' BtnSave_ServerClick, and the save handler needs it for new records.
        lFatherKey = CInt(G_objService.SB_MyVal(Me.Request("FatherKey")))
        If Not IsPostBack Then
            '第一次装入，如果不是第一次的话，不用再读数据库了
            If m_lKeyID > 0 Then
                If oWMSInItemDtl.LoadFromDB(m_lKeyID) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oWMSInItemDtl.ErrorMessage
                    Me.Response.Write(oWMSInItemDtl.ErrorMessage)
                End If
            Else
                '新增
                oWMSInItemDtl.MakingDate = Now
                Call ShowFrObj()
            End If
        Else

        End If

        ' This runs on postbacks too, so the tab always carries the current key.
        CtlTabExt1.FormPageIndex = -1
        '第一个页面是零
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        '权限检查
        Call PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            '修改
            If oWMSInItemDtl.LoadFromDB(m_lKeyID) Then
                Call SaveToObj()
                If oWMSInItemDtl.SaveToDB() Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysOBJSTATUS_UPDATE  '修改状态
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oWMSInItemDtl.ObjStatus)) & "Save Data Error!" & oWMSInItemDtl.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oWMSInItemDtl.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' The object is reset and attached to its parent bill before the form values are
            ' copied in.
            oWMSInItemDtl.ClearData(False)
            oWMSInItemDtl.ConBillID = lFatherKey
            Call SaveToObj()
            If oWMSInItemDtl.SaveToDB() Then
                ' The key of the newly saved record is passed on, so later requests treat it as an
                ' edit.
                PageAfterSaveInit(CStr(oWMSInItemDtl.ItemDtlID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oWMSInItemDtl.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' ShowFrObj and SaveToObj mirror each other field by field, so a new field must be added to
    ''' both.
    ''' </summary>
    Private Sub ShowFrObj()

    txtDtlBarCode.Value=oWMSInItemDtl.DtlBarCode
    nmDtlQty.Value=oWMSInItemDtl.DtlQty
    nmDtlOutQty.Value=oWMSInItemDtl.DtlOutQty
    nmDtlAllocateQty.Value=oWMSInItemDtl.DtlAllocateQty
    ctCheckFlag.Value=oWMSInItemDtl.CheckFlag
    dtCheckDate.Value=oWMSInItemDtl.CheckDate
    mtCheckPersonNo.Value=oWMSInItemDtl.CheckPersonNo
    dtDtlOutDate.Value=oWMSInItemDtl.DtlOutDate
    dtDtlMKDate.Value=oWMSInItemDtl.DtlMKDate
    dtMakingDate.Value=oWMSInItemDtl.MakingDate
    dtDtlOutPreDate.Value=oWMSInItemDtl.DtlOutPreDate
    dtProductionDate.Value=oWMSInItemDtl.ProductionDate
    nmItemWeight.Value=oWMSInItemDtl.ItemWeight

    End Sub

    Private Sub SaveToObj()

    oWMSInItemDtl.DtlBarCode=txtDtlBarCode.Value
    oWMSInItemDtl.DtlQty=nmDtlQty.Value
    oWMSInItemDtl.DtlOutQty=nmDtlOutQty.Value
    oWMSInItemDtl.DtlAllocateQty=nmDtlAllocateQty.Value
    oWMSInItemDtl.CheckFlag=ctCheckFlag.Value
    oWMSInItemDtl.CheckDate=dtCheckDate.Value
    oWMSInItemDtl.CheckPersonNo=mtCheckPersonNo.Value
    oWMSInItemDtl.DtlOutDate=dtDtlOutDate.Value
    oWMSInItemDtl.DtlMKDate=dtDtlMKDate.Value
    oWMSInItemDtl.MakingDate=dtMakingDate.Value
    oWMSInItemDtl.DtlOutPreDate=dtDtlOutPreDate.Value
    oWMSInItemDtl.ProductionDate=dtProductionDate.Value
    oWMSInItemDtl.ItemWeight=nmItemWeight.Value
    End Sub
    Private Sub PrvCheck()
        ' The record state used by this check is whatever Page_Load loaded or prepared.
        Call PageChkPrvObject(0, oWMSInItemDtl)
    End Sub
End Class
