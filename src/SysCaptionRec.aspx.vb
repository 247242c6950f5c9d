' Edits one row of the SysCaption table through five caption text boxes, keyed by the MainKey
' request value. On the first request, Page_Load selects the row and fills the boxes. Page_Load
' also runs on every postback before BtnSave_ServerClick, so captionIndex is read again from
' MainKey before the save uses it. The save handler writes all five boxes back in one UPDATE and
' sets m_strErrorMsg to the success text.
Imports System.Web.UI

Public Class SysCaptionRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Set again from MainKey on every request, because page fields do not carry over between
    ''' requests.
    ''' </summary>
    Dim captionIndex As Integer
    Dim strSQL As String

    Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
        MyBase.OnInit(e)
    End Sub

#Region "变量定义"
#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        captionIndex = G_objService.SB_MyVal(Request("MainKey"))

        ' 在此处放置初始化页的用户代码
        If Page.IsPostBack = False Then
            ''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''' 本段为传入参数时，将参数设置到OBJECT的代码。可以增加参数
            ''' 个数，默认按照页面原有代码结构，不修改。
            ''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If m_lKeyID > 0 Then
                ' 这个页面的显示对象是SysCaption，
                strSQL = "SELECT * FROM SysCaption WHERE CaptionIndex=" & captionIndex
                Dim srdData As ADODB.Recordset
                srdData = G_objService.DB_ExecSelectSQL(strSQL, False)

                ' Filled even when no row matches, so the key still shows while the caption boxes
                ' are left unfilled.
                nmCaptionIndex.Value = captionIndex
                If Not srdData.EOF Then
                txtCaption0.Value = G_objService.SB_MyTrim(srdData.Fields.Item("Caption0").Value)
                txtCaption1.Value = G_objService.SB_MyTrim(srdData.Fields.Item("Caption1").Value)
                txtCaption2.Value = G_objService.SB_MyTrim(srdData.Fields.Item("Caption2").Value)
                txtCaption3.Value = G_objService.SB_MyTrim(srdData.Fields.Item("Caption3").Value)
                txtCaption4.Value = G_objService.SB_MyTrim(srdData.Fields.Item("Caption4").Value)
                End If

            Else
                ' 初始化默认键ID
                ' 这里需要初始化的缺省值，另外，继承类可以调用Check过程来移动查询串到页面
            End If
        End If

        ' This sits outside the IsPostBack check, so the button text and tooltip are set on every
        ' request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)  ' "保存"
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)  '"保存该条记录到数据库"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Doubling each single quote keeps the text inside its quoted literal, e.g. it's becomes
        ' it''s; captionIndex is appended unquoted as a number.
        strSQL = "Update SysCaption Set Caption0='" & Replace(txtCaption0.Value, "'", "''") & "',Caption1='" & Replace(txtCaption1.Value, "'", "''") & "',Caption2='" & Replace(txtCaption2.Value, "'", "''")
        strSQL = strSQL & "',Caption3='" & Replace(txtCaption3.Value, "'", "''") & "',Caption4='" & Replace(txtCaption4.Value, "'", "''") & "' WHERE CaptionIndex=" & captionIndex
        G_objService.DB_ExecUpdateSQL(strSQL, False)

        m_strErrorMsg = "修改成功！"
    End Sub


#Region "程序内部处理过程 "

#End Region


End Class
