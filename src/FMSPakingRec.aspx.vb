' A web page that records containers against an order bill and a house bill whose ids arrive
' directly as the lOrderBillID and lHBillID request values. Each load reads both ids, replaces any
' value below 1 with -1, and gives the grid the same container code blur check and container type
' filter that FMSPakingList uses. On save, each grid row with a type and a positive count becomes
' that many container records carrying both ids. The stored procedure then runs once for the pair
' and lOK becomes 1.
Imports AWSysBase.clsGlobal
Imports AWFMSMain.clsCBIC

Public Class FMSPakingRec
    Inherits AWWebSvrCtl.SysPageBase
    Private designerPlaceholderDeclaration As System.Object
    Public lOK As Integer = 0
    ''' <summary>
    ''' Set in Page_Load and read by the save handler, which runs after the load on the same
    ''' postback.
    ''' </summary>
    Dim lOBLID, lHBLID As Integer
    Public oCon As New AWFMSMain.SvcConBill
    Public oOBL As New AWFMSMain.SvcCBWholeBill
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此方法调用
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lOBLID = G_objService.SB_MyVal(Request("lOrderBillID"))
        lHBLID = G_objService.SB_MyVal(Request("lHBillID"))
        ' A parsed value of 0 becomes -1, and that -1 is then stored on each record and passed to
        ' the procedure.
        If lOBLID < 1 Then
            lOBLID = -1
        End If
        If lHBLID < 1 Then
            lHBLID = -1
        End If
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("ContainerCode")) = "onblur|ChkContainerCode(%ROW%," & CtlGridEdit1.CvtColNameToIdx("ContainerCode") & ")"
        CtlGridEdit1.ColAttSQL(CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")) = " And ConInnerType=0 "
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim sContainerTypeNo As String
        Dim lContainerCount As Integer
        Dim lRowIdx As Integer, lCountIDX As Integer
        oCon.SetService(G_objService)
        oOBL.SetService(G_objService)
        lRowIdx = 0
        For lRowIdx = 0 To CtlGridEdit1.Rows - 1
            sContainerTypeNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")))
            lContainerCount = G_objService.SB_MyVal(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCount")))
            ' Blank or non-positive rows are skipped, the same as on the list page.
            If sContainerTypeNo.Length > 0 And lContainerCount > 0 Then

                If lContainerCount > 1 Then
                    ' A count of 4 saves four records with identical code, seal and weight.
                    For lCountIDX = 0 To lContainerCount - 1
                        oCon.ClearData(False)
                        oCon.OrderBillID = lOBLID
                        ' Unlike the list page, this page sets no SOCFlag and takes the house bill
                        ' id from the parsed lHBillID value.
                        oCon.HBillID = lHBLID
                        oCon.ContainerTypeNo = sContainerTypeNo
                        oCon.ContainerCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCode")))
                        oCon.SealCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("SealCode")))
                        ' The weight is looked up from the container type.
                        oCon.ConWt = oCon.GetConWT(oCon.ContainerTypeNo)
                        ' The order bill is reloaded for each container, and each branch ends in
                        ' SaveToDB, so the record is saved whether or not the order bill loads.
                        If oOBL.LoadFromDB(lOBLID) Then
                            If CType(oOBL.Obj_OrderBill, AWSvcMain.SvcOrderBill).OBLInnerType = 100 Then
                                oCon.SaveToDB()
                            Else
                                oCon.SaveToDB()
                            End If
                        Else
                            oCon.SaveToDB()
                        End If
                    Next
                Else
                    oCon.ClearData(False)
                    oCon.OrderBillID = G_objService.SB_MyVal(Request("OBLID"))
                    oCon.OrderBillID = lOBLID
                    oCon.HBillID = lHBLID
                    oCon.ContainerTypeNo = sContainerTypeNo
                    oCon.ContainerCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCode")))
                    oCon.SealCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("SealCode")))
                    oCon.ConWt = oCon.GetConWT(oCon.ContainerTypeNo)
                    If oOBL.LoadFromDB(lOBLID) Then
                        If CType(oOBL.Obj_OrderBill, AWSvcMain.SvcOrderBill).OBLInnerType = 100 Then
                            oCon.SaveToDB()
                        Else
                            oCon.SaveToDB()
                        End If
                    Else
                        oCon.SaveToDB()
                    End If
                End If
            End If
        Next
        ' With a missing order bill id the call becomes, for example, "exec [dbo].[App_FMSOBLSea]
        ' -1,34". Unlike the list page, no PageAfterSaveInit follows.
        G_objService.DB_ExecSelectSQL("exec [dbo].[App_FMSOBLSea] " & lOBLID & "," & lHBLID, False)
        ' Signals the markup that the save completed.
        lOK = 1


    End Sub

End Class
