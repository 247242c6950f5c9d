' A web page that records containers against a house bill whose key arrives in the MainKey request
' value. On each load it reads that key, limits the list view to that house bill's containers,
' adds a client blur check to the container code column and narrows container type choices with an
' extra SQL condition. On save it finds the house bill's order bill and turns every filled grid
' row into one container record per counted container. It then runs a stored procedure for the
' order bill and house bill pair and sets lOK so the page can show that the save finished.
Imports AWSysBase.clsGlobal
Imports AWFMSMain.clsCBIC
Imports System.Xml

Public Class FMSPakingList
    Inherits AWWebSvrCtl.SysPageBase
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' Starts at 0 and becomes 1 only at the end of a save; being Public, the page markup can read
    ''' it.
    ''' </summary>
    Public lOK As Integer = 0
    Dim lHBLID, lOBLID As Integer
    Public oCon As New AWFMSMain.SvcConBill
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    ''' <summary>
    ''' Filled from MainKey in Page_Load, which runs before the save handler on the same postback,
    ''' so the save can rely on it.
    ''' </summary>
    Public lKey As Integer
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
        lKey = G_objService.SB_MyVal(Request("MainKey"))
        If Page.IsPostBack = False Then
            ' Set only on the first request so postbacks keep the grid's current row count.
            CtlGridEdit1.NewRowCount = 5
        End If
        Ctllistview1.AttSQL = "SvcConBill.HBillID=" & lKey
        ' The attribute pairs the %ROW% placeholder with the column index: if ContainerCode is
        ' column 2, it becomes "onblur|ChkContainerCode(%ROW%,2)".
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("ContainerCode")) = "onblur|ChkContainerCode(%ROW%," & CtlGridEdit1.CvtColNameToIdx("ContainerCode") & ")"
        CtlGridEdit1.ColAttSQL(CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")) = " And ConInnerType=0 "
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oCon.SetService(G_objService)
        oOBL.SetService(G_objService)
        ' The order of the house bill, for its containers and the totals.
        Dim oHBL As New AWFMSMain.SvcHBill
        oHBL.SetService(G_objService)
        ' If the house bill does not load, lOBLID keeps its default of 0 for this page instance,
        ' and that 0 goes into each record and the procedure call.
        If oHBL.LoadFromDB(lKey) Then lOBLID = oHBL.OrderBillID
        Dim sContainerTypeNo As String
        Dim lContainerCount As Integer
        Dim lRowIdx As Integer, lCountIDX As Integer
        lRowIdx = 0
        For lRowIdx = 0 To CtlGridEdit1.Rows - 1
            sContainerTypeNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")))
            lContainerCount = G_objService.SB_MyVal(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCount")))
            ' Rows with a blank type or a count of zero or less are skipped, so the empty extra
            ' rows from NewRowCount save nothing.
            If sContainerTypeNo.Length > 0 And lContainerCount > 0 Then

                ' A count of 3 gives three records that share one container code and seal code,
                ' while a count of 1 goes to the single-record branch, which writes the same
                ' fields once.
                If lContainerCount > 1 Then
                    For lCountIDX = 0 To lContainerCount - 1
                        ' One oCon object is reused for every record, so ClearData runs before
                        ' each one is filled.
                        oCon.ClearData(False)
                        oCon.OrderBillID = lOBLID
                        oCon.HBillID = G_objService.SB_MyVal(Request("MainKey"))
                        oCon.ContainerTypeNo = sContainerTypeNo
                        oCon.ContainerCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCode")))
                        oCon.SealCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("SealCode")))
                        ' The weight comes from the container type, not from the grid.
                        oCon.ConWt = oCon.GetConWT(oCon.ContainerTypeNo)
                        ' This page marks every record it saves with SOCFlag 1.
                        oCon.SOCFlag = 1
                        ' The order bill is loaded again for each container, and every outcome of
                        ' the load and the type check ends in the same SaveToDB call.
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
                    oCon.OrderBillID = lOBLID
                    oCon.HBillID = G_objService.SB_MyVal(Request("MainKey"))
                    oCon.ContainerTypeNo = sContainerTypeNo
                    oCon.ContainerCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerCode")))
                    oCon.SealCode = G_objService.SB_MyTrim(CtlGridEdit1.CellData(lRowIdx, CtlGridEdit1.CvtColNameToIdx("SealCode")))
                    oCon.ConWt = oCon.GetConWT(oCon.ContainerTypeNo)
                    oCon.SOCFlag = 1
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
        Next lRowIdx
        ' Runs once after all rows, with the order bill id first and the house bill key second,
        ' for example "exec [dbo].[App_FMSOBLSea] 12,34".
        G_objService.DB_ExecSelectSQL("exec [dbo].[App_FMSOBLSea] " & lOBLID & "," & lKey, False)
        PageAfterSaveInit(lKey, "", 0)
        lOK = 1


    End Sub

    ''' <summary>
    ''' Reads the child element named c_ plus the column index: column 3 reads c_3 and returns its
    ''' text, or an empty string when that child is absent.
    ''' </summary>
    Public Function SubGetXMLValueByIdx(ByVal oNode As XmlNode, ByVal lCol As Integer) As String
        Dim oSubNode As XmlNode
        oSubNode = oNode.SelectSingleNode("c_" & lCol)
        If Not oSubNode Is Nothing Then
            Return oSubNode.InnerText
        Else
            Return ""
        End If
    End Function
End Class
