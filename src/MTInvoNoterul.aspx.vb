' Edits one invoice-number rule record held in fi. On the first request it reads MainKey from the
' query, keeps it in view state, and either loads that record and copies its fields into the
' controls through ShowFrObj, or, for a zero or non-numeric key, pre-fills the making person and
' date for a new record. On save, SaveToObj copies the controls into fi and SaveToDB writes it.
' Failures are reported through m_strErrorMsg.
Partial Public Class MTInvoNoterul
    Inherits AWWebSvrCtl.SysPageBase
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    End Sub
    Private designerPlaceholderDeclaration As System.Object
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要删除或移动以下行。
        InitializeComponent()
        'CODEGEN: "开放 Web 窗体设计器所必需的
    End Sub

#End Region
#Region "Web Form Common Code"
    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
#End Region
    Private strbillingNo As String
#Region "ObjectDeclare"
    Public fi As New AWFMSMain.MTInvoNoterul
#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MainKey is read again on every request, postbacks included, so the save handler still
        ' has the key.
        strbillingNo = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            ViewState("VS_MyKey") = strbillingNo
            fi.SetService(G_objService)
            ' Val gives 0 for empty or non-numeric text, so "abc" takes the new-record branch,
            ' while "12" loads record 12.
            If Val(strbillingNo) > 0 Then
                If fi.LoadFromDB(CInt(strbillingNo)) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & fi.ErrorMessage
                    Response.Write(fi.ErrorMessage)
                End If
            Else
                ' A new record defaults to the parameter-101 person number and the current time.
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtMakingDate.Value = Now()
            End If
        Else

        End If
        ' Captions are set outside the IsPostBack check, so they are applied on every request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' fi is created anew with each request, so the service must be attached again before
        ' loading or saving.
        fi.SetService(G_objService)
        If m_lKeyID > 0 Then
            ' The stored record is loaded first, so fields that SaveToObj does not set keep their
            ' database values.
            If fi.LoadFromDB(CInt(strbillingNo)) Then
                SaveToObj()
                If fi.SaveToDB Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Writedata
                    ' The existing-record branch passes 1, while the new-record branch passes 0.
                    PageAfterSaveInit(CStr(fi.InvoNoterulID), "", 1)
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(fi.ObjStatus)) & "Save Data Error!" & fi.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & fi.ErrorMessage & "Key=" & strbillingNo
            End If
        Else
            SaveToObj()
            If fi.SaveToDB() Then
                PageAfterSaveInit(fi.InvoNoterulID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & fi.ErrorMessage
            End If
        End If
    End Sub
    Private Sub ShowFrObj()
        txtRulName.Value = fi.RulName
        mtObjectNo.Value = fi.ObjectNo
        txtRulMark.Value = fi.RulMark
        ctPrintFeeNameType.Value = fi.PrintFeeNameType
        ctInvoType.Value = fi.InvoType
        ctCurrencyType.Value = fi.CurrencyType
        mtMakingPersonNo.Value = fi.MakingPersonNo
        dtMakingDate.Value = fi.Makingdate
        ' The rule number is only shown; SaveToObj does not copy it back.
        txtInvoNoterulNo.Value = fi.InvoNoterulNo
    End Sub
    Private Sub SaveToObj()
        fi.RulName = txtRulName.Value
        fi.ObjectNo = mtObjectNo.Value
        fi.RulMark = txtRulMark.Value
        fi.PrintFeeNameType = ctPrintFeeNameType.Value
        fi.InvoType = ctInvoType.Value
        fi.CurrencyType = ctCurrencyType.Value
        fi.Makingdate = dtMakingDate.Value
        fi.MakingPersonNo = mtMakingPersonNo.Value
    End Sub
    ''' <summary>
    ''' Checks modify permission on fi and read-only permission on the form.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(Tatium.AWSysPrevlige.SysPrevligeConst.PrvOptConst.Modify, fi)
        PageChkPrvForm(Tatium.AWSysPrevlige.SysPrevligeConst.PrvOptConst.ReadOnly)
    End Sub
End Class
