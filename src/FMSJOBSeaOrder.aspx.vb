' Validates each house bill ID in the comma-separated MainKey value and records a draw-sheet date
' on it. On the first request, Page_Load checks every ID. If any ID fails, it alerts the messages
' it collected and closes the parent dialog before the button captions are set.
' BtnSave_ServerClick repeats both checks for each ID and only then calls OpDrawSheet with the
' date from dtCDDate.
Public Partial Class FMSJOBSeaOrder
    Inherits AWWebSvrCtl.SysPageBase

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Shared by every ID in both loops; each LoadFromDB replaces what Obj_HBill held for the
    ''' previous ID.
    ''' </summary>
    Protected oHBL As New AWFMSMain.SvcCBPartBill
    Public strMainKey As String
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CodeGen: 该调用是 ASP.NET Web 窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Read on every request, postbacks included, because the save handler loops over this
        ' field.
        strMainKey = G_objService.SB_MyTrim(Request("MainKey"))
        oHBL.SetService(G_objService)

        ' Checks run on the first request. The save handler repeats them for each ID in
        ' MainKey as it is posted.
        If Not IsPostBack Then
            If Len(strMainKey) > 0 Then


                Dim iErrCount As Integer = 0
                Dim strMsg As String = ""

                ' Items are fetched by 1-based position up to the part count; a failing ID does
                ' not stop the loop, so every problem is reported in one alert.
                For i = 1 To G_objService.SB_SeperateGetCount(strMainKey, ",")

                    Dim lID As Integer = G_objService.SB_SeperateGetItem(strMainKey, i, ",")

                    oHBL.LoadFromDB(lID)
                    If oHBL.Obj_HBill.ChFlag = 1 Then
                        iErrCount = iErrCount + 1
                        strMsg = strMsg & "ID为" & lID & "，jOBNO为" & oHBL.Obj_HBill.MasterCode & "已有抽单时间,请检查"
                    Else
                        ' Only AirSeaType 0 together with ImExType 1 passes; the message treats
                        ' that pair as sea import.
                        If oHBL.Obj_HBill.AirSeaType = 0 And oHBL.Obj_HBill.ImExType = 1 Then

                        Else
                            iErrCount = iErrCount + 1
                            strMsg = strMsg & "ID为" & lID & "，jOBNO为" & oHBL.Obj_HBill.MasterCode & "不是海运进口数据,请检查"
                        End If
                    End If

                Next
                If iErrCount > 0 Then
                    Response.Write("<script>alert('ID=" & System.Web.HttpUtility.JavaScriptStringEncode(strMsg) & "'); parent.G_DialogClose();</script>")
                    Exit Sub
                End If
            Else
            End If


        Else

        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim oQuo As New AWFMSMain.SvcHBill
        oQuo.SetService(G_objService)
        Dim j As Integer
        Dim strErrorMessage As String = ""
        Dim bOK As Boolean = True
        ' IDs are handled independently. For MainKey "5,7" where 7 already has a draw time, 5 is
        ' still processed while the alert reports failure for 7.
        For j = 1 To G_objService.SB_SeperateGetCount(strMainKey, ",")


            Dim i As Integer = G_objService.SB_SeperateGetItem(strMainKey, j, ",")

            oHBL.LoadFromDB(i)
            If oHBL.Obj_HBill.ChFlag = 1 Then
                bOK = False
                strErrorMessage = strErrorMessage & "ID=" & i & "已有抽单时间,请检查" & "<BR>"
            ElseIf Not (oHBL.Obj_HBill.AirSeaType = 0 And oHBL.Obj_HBill.ImExType = 1) Then
                bOK = False
                strErrorMessage = strErrorMessage & "ID=" & i & "不是海运进口数据,请检查" & "<BR>"
            ElseIf oQuo.OpDrawSheet(i, dtCDDate.Value) = False Then
                bOK = False
                strErrorMessage = strErrorMessage & "ID=" & i & "操作错误！" & oQuo.ErrorMessage & "<BR>"
            End If
        Next

        If bOK = True Then
            Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose();</script>")
        Else
            Response.Write("<script>alert('失败" & System.Web.HttpUtility.JavaScriptStringEncode(strErrorMessage) & "'); parent.G_DialogClose();</script>")
        End If
    End Sub
End Class
