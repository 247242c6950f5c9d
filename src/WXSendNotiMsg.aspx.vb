' Sends a WeChat template message to each user ID in the comma-separated m_strKeyNo. The keyword
' list is taken from up to six text boxes, in order, up to the first empty one. Each ID is looked
' up in WXMTUser to get its OpenID, and IDs with no row are skipped. Each send is wrapped on its
' own, so a failure or exception is written to the debug log and the loop goes on to the next
' user.
Option Strict Off
Option Explicit On

Imports AWSysBase
Imports AWSysBase.BaseGlobalDeclare
Imports AWSysBase.SysDBConst
Imports AWSysBase.SysObjBase
Imports AWSysBase.SysConst

Imports AWWebSvrCtl.SysPageBase
Imports AWWebSvrCtl.SysWebCtlBase
Imports AWWebSvrCtl.CustomControls

Imports AWFinance
Imports AWSysMonthGrp
Imports AWWMSMain
Imports AWSysPrevlige
Imports SysPrtTemplet
Imports Tatium.AWSysScript
Imports Tatium.AWWeiXin

Public Class WXSendNotiMsg
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub BtnSend_ServerClick(sender As Object, e As EventArgs) Handles BtnSend.ServerClick

        Dim newWx As New WXMain

        newWx.SetService(G_objService)

        Dim strAccessToken As String
        strAccessToken = newWx.WXSysAccessToken(1)
        'parameters for WX SendTempletMsg
        Dim strTempletId As String
        Dim strLinkURL As String
        Dim strKeyWord(5) As String

        strTempletId = txtTempletID.Value
        strLinkURL = txtLinkUrl.Value

        strKeyWord(0) = txtMSG0.Value
        strKeyWord(1) = txtMSG1.Value
        strKeyWord(2) = txtMSG2.Value
        strKeyWord(3) = txtMSG3.Value
        strKeyWord(4) = txtMSG4.Value
        strKeyWord(5) = txtMSG5.Value

        Dim intLoop As Integer
        Dim intkeyLength As Integer
        intkeyLength = 0
        ' Counts only the leading filled boxes. For example, if MSG0 and MSG1 are filled and MSG2
        ' is empty, the count is 2 and MSG3 to MSG5 are ignored even if filled.
        For intLoop = 0 To 5
            If strKeyWord(intLoop).Length = 0 Then
                Exit For
            End If
            intkeyLength = intkeyLength + 1
        Next

        ' With a count of 0 this declares an array with upper bound -1, which is an empty array,
        ' so the message is sent with no keywords.
        Dim strKeyWorduse(intkeyLength - 1) As String
        For intLoop = 0 To intkeyLength - 1
            strKeyWorduse(intLoop) = strKeyWord(intLoop)
        Next

        Dim strOpenID As String
        Dim strSendResult As Boolean

        Dim strArrayMSG(100) As String
        Dim intArrayLength As Integer
        ' Split replaces the declared array with one element per comma-separated ID; an empty key
        ' string yields a single empty element.
        strArrayMSG = Split(m_strKeyNo, ",")
        intArrayLength = strArrayMSG.Length

        For intLoop = 0 To intArrayLength - 1
            Dim rsWX As ADODB.Recordset
            ' Single quotes in the ID are doubled so the value stays inside the SQL string
            ' literal.
            rsWX = G_objService.DB_ExecSelectSQL("Select OpenID From WXMTUser Where WXUserID = '" & Replace(strArrayMSG(intLoop), "'", "''") & "'", False)
            If Not rsWX.EOF Then
                strOpenID = G_objService.SB_MyTrim(rsWX.Fields("OpenID").Value)

                Try
                    G_objService.Sys_WriteDebug("WX Templet strOpenID", strOpenID)
                    ' The leading 0 is passed as is, and strKeyWorduse holds only the leading
                    ' filled keywords.
                    strSendResult = newWx.WXSendTempletMsg(0, strTempletId, strOpenID, strLinkURL, strKeyWorduse)
                    If strSendResult = False Then
                        G_objService.Sys_WriteDebug("WX Templet Msg Error", newWx.ErrorMessage)
                    End If
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("WX Templet Msg", ex.Message)
                End Try
            End If

        Next

    End Sub
End Class
