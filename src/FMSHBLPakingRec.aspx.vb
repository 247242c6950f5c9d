' Edits one container bill record held in oCon. The record is found by the MainKey request value
' and linked to a parent order through FatherKey. On first load, an existing record is read into
' the controls. With no positive key, a blank record with SOCFlag 1 is shown instead. Saving
' copies the controls back into the object and writes it. It then runs App_FMSOBLSea with the
' order and house bill IDs before the page's post-save step.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWFMSMainBase

Public Class FMSHBLPakingRec
    Inherits AWWebSvrCtl.SysPageBase


#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '通过调用 Web 窗体设计器所必需的
        InitializeComponent()
    End Sub

#End Region
    Public oCon As AWFMSMain.SvcConBill = New AWFMSMain.SvcConBill
    Public lMainKey As Integer
    Public lKey As Integer
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面

        oCon.SetService(G_objService)

        ' Both keys are read on every request, postbacks included, so DoSave works with the same
        ' keys that the first load used.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        lKey = G_objService.SB_MyVal(Request("FatherKey"))

        If IsPostBack = False Then
            If lMainKey > 0 Then
                If oCon.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCon.ErrorMessage
                    Response.Write(oCon.ErrorMessage)
                End If
            Else
                ' A new record starts with SOCFlag 1. The always-false condition " and 1<>1 " on
                ' tab parameter 2 keeps the related tab list empty until the record has been
                ' saved.
                oCon.SOCFlag = 1
                Call ShowFrObj()
                CtlTabExt1.TabPara(2) = " and 1<>1 "
            End If
        Else
            '不处理
        End If

        ' Tab parameters are set again on every request. Index 0 carries the parent key and 1 the
        ' record key. Index 2 keeps any filter set above and otherwise becomes an empty string.
        CtlTabExt1.FormPageIndex = 70105
        CtlTabExt1.TabPara(0) = lKey
        CtlTabExt1.TabPara(1) = lMainKey

        If Trim(CtlTabExt1.TabPara(2)) <> "" Then
            '不处理
        Else
            CtlTabExt1.TabPara(2) = ""
        End If


        '交互输入
        txtContainerCode.AttEvents = "onblur | ChkContainerCode()"
        Me.m_lInputChkIdx = 5006
        Call PrvCheck()

    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' An existing record is reloaded with ObjStatus 2 before SaveToObj overwrites it, so fields
    ''' not copied from controls keep their stored values. A new record is cleared and marked
    ''' ObjStatus 0 first. If SaveToDB fails, the error text goes to m_strErrorMsg and both the
    ''' procedure call and the post-save step are skipped.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oCon.SetService(G_objService)
            oCon.ObjStatus = 2
            If oCon.LoadFromDB(lMainKey) = True Then
                Call SaveToObj()
                If oCon.SaveToDB = False Then
                    m_strErrorMsg = "Save Data Error!" & oCon.ErrorMessage
                    Exit Function
                Else
                    ' OrderBillID and HBillID are read from the object after SaveToDB succeeds.
                    ' PageAfterSaveInit then receives the saved ConBillID.
                    G_objService.DB_ExecSelectSQL("exec [dbo].[App_FMSOBLSea] " & oCon.OrderBillID & "," & oCon.HBillID, False)
                    Me.PageAfterSaveInit(oCon.ConBillID, "", 0)
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oCon.ErrorMessage
            End If
        Else
            oCon.SetService(G_objService)
            oCon.ClearData(False)
            oCon.ObjStatus = 0
            Call SaveToObj()
            oCon.OrderBillID = lKey
            If oCon.SaveToDB = False Then
                m_strErrorMsg = "Save Data Error!" & oCon.ErrorMessage
                Exit Function
            Else
                G_objService.DB_ExecSelectSQL("exec [dbo].[App_FMSOBLSea] " & oCon.OrderBillID & "," & oCon.HBillID, False)
                Me.PageAfterSaveInit(oCon.ConBillID, "", 0)
            End If
        End If
    End Function
    ''' <summary>
    ''' Also fills the three total fields, which SaveToObj does not copy back, so saving leaves
    ''' those totals unchanged.
    ''' </summary>
    Private Sub ShowFrObj()
        mtContainerTypeNo.Value = oCon.ContainerTypeNo
        ctConBillStatus.Value = oCon.ConBillStatus
        txtCargoName.Value = oCon.CargoName
        txtContainerCode.Value = oCon.ContainerCode
        txtSealCode.Value = oCon.SealCode

        nmTotalQty.Value = oCon.TotalQty
        nmTotalWt.Value = oCon.TotalWt
        nmTotalVol.Value = oCon.TotalVol
        nmNetWT.Value = oCon.NetWT
        nmConWt.Value = oCon.ConWt
        ctPackage.Value = oCon.Package
        ctSOCFlag.Value = oCon.SOCFlag
        txtSPRemarks.Value = oCon.SPRemarks
        mtTempratureF.Value = oCon.TempratureF
        mtTempratureC.Value = oCon.TempratureC
        mtConObjNo.Value = oCon.ConObjNo

    End Sub

    ''' <summary>
    ''' OrderBillID always comes from the current request's FatherKey. A saved record is therefore
    ''' tied to whichever parent order the page was opened for.
    ''' </summary>
    Private Sub SaveToObj()

        oCon.OrderBillID = lKey
        oCon.ContainerTypeNo = mtContainerTypeNo.Value
        oCon.ConBillStatus = ctConBillStatus.Value
        oCon.CargoName = txtCargoName.Value
        oCon.ContainerCode = txtContainerCode.Value
        oCon.SealCode = txtSealCode.Value


        oCon.NetWT = nmNetWT.Value
        oCon.ConWt = nmConWt.Value
        oCon.Package = ctPackage.Value
        oCon.SOCFlag = ctSOCFlag.Value
        oCon.SPRemarks = txtSPRemarks.Value
        oCon.TempratureF = mtTempratureF.Value
        oCon.TempratureC = mtTempratureC.Value

        oCon.ConObjNo = mtConObjNo.Value
    End Sub


    Private Sub PrvCheck()


    End Sub
End Class
