''' <summary>
''' Edits the contract number of one invoice chosen by the MainKey request value. On first load the
''' invoice is read into oInvo and its ContractNo is shown in MTCRMNo. On save the record is read
''' again, the field is copied back by SaveToObj, and the invoice is written with SaveToDB. Failures
''' put the service's error text into m_strErrorMsg.
''' </summary>
Public Class BMSInvoiceRecContract
    Inherits AWWebSvrCtl.SysPageBase
    Public oInvo As New Tatium.AWFinMain.SvcInvoice
    Public lMainKey As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该调用。
        '不要修改使用代码编辑器修改此过程。
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oInvo.SetService(G_objService)
        ' Any key not above zero means no record: the field is cleared and nothing is loaded.
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oInvo.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "加载开票数据发生错误！" & oInvo.ErrorMessage
                    Response.Write(oInvo.ErrorMessage)
                End If
            Else
                MTCRMNo.Value = ""
            End If
        Else
        End If
        ' Captions are read on every request, postbacks included, so the button keeps its label
        ' and tooltip after a save.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        lMainKey = G_objService.SB_MyVal(Request.Item("MainKey"))
        If lMainKey > 0 Then
            ' The invoice is reloaded first because oInvo is a new object on each request, so
            ' SaveToObj changes only ContractNo on a fresh copy.
            If oInvo.LoadFromDB(lMainKey) Then
                SaveToObj()
                If oInvo.SaveToDB Then
                    Response.Write("<script>alert('修改成功!');</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oInvo.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oInvo.ErrorMessage & "MainKey=" & Convert.ToString(lMainKey)
            End If
        Else
            SaveToObj()
            m_strErrorMsg = "Save Data Error! MainKey=" & Convert.ToString(lMainKey)
        End If
    End Sub

    Private Sub ShowFrObj()
        MTCRMNo.Value = oInvo.ContractNo
    End Sub
    Private Sub SaveToObj()
        oInvo.ContractNo = MTCRMNo.Value
    End Sub
    Private Sub PrvCheck()

    End Sub
End Class
