' Handles the page for editing and sending one message record through the shared oMsgMessage
' object, which must get its service from SetService before it loads or saves. On the first
' request the form is filled from the stored record, or from defaults when there is no key. On a
' postback only the object is reloaded, so the Save and Send handlers run against current data.
' Both buttons go through SaveMessage, which copies the form into the object with SaveToObj and
' then calls SaveToDB. Sending also sets the status to 1, and any status above 0 locks the form
' and hides the list buttons.
Option Strict On
Option Explicit On

Imports AWSysBase
Imports AWSysBase.BaseGlobalDeclare
Imports AWSysBase.SysObjBase
Imports AWSysBase.SysConst
Imports AWSysBase.SysDBConst

Imports AWWebSvrCtl.SysPageBase
Imports AWWebSvrCtl.SysWebCtlBase
Imports AWWebSvrCtl.CustomControls

Imports AWSvcMain

Public Class MessageSendRec
    Inherits AWWebSvrCtl.SysPageBase
    '服务类定义
    Public oMsgMessage As New AWSvcMain.OAMessage

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此调用。
        InitializeComponent()

    End Sub

#End Region
#Region " 页面装载事件 "

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '设置数据层接口
        oMsgMessage.SetService(G_objService)

        ' On a postback the controls keep their posted values, so only the object is reloaded
        ' here; its MessageID and MSGStatus feed the list filter and the checks below.
        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oMsgMessage.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMsgMessage.ErrorMessage
                    Response.Write(oMsgMessage.ErrorMessage)
                End If
            Else
                ' Defaults for a new record: valid from now until seven days later, so a message
                ' made on day 1 stays valid through day 8.
                oMsgMessage.MakingDate = Now()
                oMsgMessage.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oMsgMessage.ValidFromDate = Now()
                oMsgMessage.ValidToDate = DateAdd(DateInterval.Day, 7, Now())

                ShowFrObj()
            End If
        ElseIf m_lKeyID > 0 Then
            oMsgMessage.LoadFromDB(m_lKeyID)
        End If

        ' The value 257 and the other numeric codes on this page are passed to the controls and
        ' service as they are.
        CtlListView1.DoNewUpdate = 257
        CtlListView2.DoNewUpdate = 257

        '设置固定的查询条件，该查询条件在数据库查询中不可更改
        CtlListView1.AttSQL = " And MsgMessage.MessageID=" & oMsgMessage.MessageID.ToString()
        CtlListView2.IsMultiGrid = True
        ' Remove and Add are offered only for a saved record (key above 0) that is still at status
        ' 0. After sending, both recipient lists stay read-only.
        If m_lKeyID > 0 And oMsgMessage.MSGStatus = 0 Then
            CtlListView1.AddBtn("BtnRemove", "移除,移除", "OnRemove()", False, 0, False)
            CtlListView2.AddBtn("BtnAdd", "添加,添加", "OnAdd()", False, 0, False)
        End If

        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        '检查权限
        PrvCheck()
        ' This runs after the permission check, so a sent message is locked whatever the checks
        ' allowed.
        If oMsgMessage.MSGStatus > 0 Then
            PageLockForm()
        End If
    End Sub

#End Region
#Region "保存按钮"
    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        SaveMessage(False)
    End Sub

    Private Sub BtnSend_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSend.ServerClick
        SaveMessage(True)
    End Sub

    ''' <summary>
    ''' Shared by Save (bSend False) and Send (bSend True). Sending first requires at least one
    ''' MsgToPerson row for the current key, and it stops with an error message if none exists.
    ''' </summary>
    Private Sub SaveMessage(bSend As Boolean)
        If bSend = True Then
            Dim rsPer As ADODB.Recordset
            ' The lookup uses m_lKeyID, so for a record not yet saved it queries with key 0.
            rsPer = G_objService.DB_ExecSelectSQL("Select ToPersonID From MsgToPerson Where MessageID=" & m_lKeyID.ToString, False)
            If rsPer.EOF Then
                m_strErrorMsg = "请选择至少一个发送人!"
                rsPer.Close()
                Exit Sub
            End If
            rsPer.Close()
        End If
        If m_lKeyID > 0 Then
            ' Reloading first keeps stored fields that the form does not carry; SaveToObj then
            ' overwrites only the form fields.
            If oMsgMessage.LoadFromDB(m_lKeyID) = True Then
                '先装载已有的内容,然后再修改部分内容保存,一定不要New
                If bSend = True Then
                    ' Setting the status before SaveToObj is enough, because SaveToObj never
                    ' writes MSGStatus.
                    oMsgMessage.MSGStatus = 1
                End If
                SaveToObj()
                If oMsgMessage.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SS_OPENED
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oMsgMessage.ObjStatus) & "Save Data Error!" & oMsgMessage.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMsgMessage.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' For a new record the form is copied first and the status after, and
            ' PageAfterSaveInit gets the object's MessageID once the save succeeds.
            SaveToObj()
            If bSend = True Then
                oMsgMessage.MSGStatus = 1
            End If
            If oMsgMessage.SaveToDB() Then
                PageAfterSaveInit(CStr(oMsgMessage.MessageID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMsgMessage.ErrorMessage
            End If
        End If
    End Sub
#End Region
#Region "数据显示与绑定"
    '显示一个数据集用点数据 
    Private Sub ShowFrObj()
        ' Mirrors SaveToObj field for field, except ctMSGStatus. It is shown here but never read
        ' back, so the status changes only through Send.
        mtMakingPersonNo.Value = oMsgMessage.MakingPersonNo
        dtMakingDate.Value = oMsgMessage.MakingDate
        txtSubstract.Value = oMsgMessage.Substract
        txtContent.Value = oMsgMessage.Content
        nmLevelCount.Value = oMsgMessage.LevelCount
        ctMessageType.Value = oMsgMessage.MessageType
        txtMsgNote.Value = oMsgMessage.MsgNote
        txtHTMLLink.Value = oMsgMessage.HTMLLink
        ctValidFlag.Value = oMsgMessage.ValidFlag
        ctAutoDelFlag.Value = oMsgMessage.AutoDelFlag
        ctMSGStatus.Value = oMsgMessage.MSGStatus
        dtValidFromDate.Value = oMsgMessage.ValidFromDate
        dtValidToDate.Value = oMsgMessage.ValidToDate
    End Sub
    '返回一个对象用点数据
    Private Sub SaveToObj()

        oMsgMessage.MakingPersonNo = mtMakingPersonNo.Value
        oMsgMessage.MakingDate = dtMakingDate.Value
        oMsgMessage.Substract = txtSubstract.Value
        oMsgMessage.Content = txtContent.Value
        oMsgMessage.LevelCount = CInt(nmLevelCount.Value)
        oMsgMessage.MessageType = ctMessageType.Value
        oMsgMessage.ValidToDate = dtValidToDate.Value
        oMsgMessage.MsgNote = txtMsgNote.Value
        oMsgMessage.HTMLLink = txtHTMLLink.Value
        oMsgMessage.ValidFlag = ctValidFlag.Value
        oMsgMessage.AutoDelFlag = ctAutoDelFlag.Value
        oMsgMessage.ValidFromDate = dtValidFromDate.Value
        oMsgMessage.ValidToDate = dtValidToDate.Value
    End Sub
#End Region
    ''' <summary>
    ''' Checks object-level permissions on the loaded message first, then form-level permissions,
    ''' both with argument 0.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oMsgMessage)
        PageChkPrvForm(0)
    End Sub
End Class
