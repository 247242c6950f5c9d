' Edits the step flags of the node record tied to one order and sets the order's status from them.
' On first load, Page_Load finds the node row by OrderBillID and copies its flags into the
' controls through ShowFrObj. It then locks each control whose flag is 0. Save reloads the node
' and copies the control values back through SaveToObj. It then saves the node, loads the order,
' sets StatusOrderBillType from the highest-numbered flag that is set, and saves the order.
Imports System.Web.UI
Public Class TMSOrderStatusType2
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' This is a new object on each request and is loaded from the database only on first load or
    ''' on save. No flag numbered 8 is read or written.
    ''' </summary>
    Public oNode As New Tatium.AWTruckMain.SvcOrderNode
    Public lMainKey As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lMainKey = CInt(G_objService.SB_MyVal(Request.Item("MainKey")))
        oNode.SetService(G_objService)
        If Not Page.IsPostBack Then
            ' A key of 0 or below skips loading, so the controls keep their markup values.
            If lMainKey > 0 Then
                Dim strSQL As String
                ' If several node rows share the order, only the first one returned is used.
                strSQL = "select OrderNodeID from SvcOrderNode where OrderBillID=" & lMainKey
                Dim tb As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If tb.Rows.Count > 0 Then
                    If oNode.LoadFromDB(CInt(tb.Rows(0).Item("OrderNodeID"))) Then
                        ShowFrObj()
                    End If
                End If
            End If
        End If

        ' On postbacks oNode has not been loaded yet when these checks run, so they read whatever
        ' the freshly constructed object holds.
        If oNode.OrderNode1Flag = 0 Then
            ctOrderNode1Flag.Locked = True
        End If
        If oNode.OrderNode2Flag = 0 Then
            ctOrderNode2Flag.Locked = True
        End If
        If oNode.OrderNode3Flag = 0 Then
            ctOrderNode3Flag.Locked = True
        End If
        If oNode.OrderNode4Flag = 0 Then
            ctOrderNode4Flag.Locked = True
        End If
        If oNode.OrderNode5Flag = 0 Then
            ctOrderNode5Flag.Locked = True
        End If
        If oNode.OrderNode6Flag = 0 Then
            ctOrderNode6Flag.Locked = True
        End If
        If oNode.OrderNode7Flag = 0 Then
            ctOrderNode7Flag.Locked = True
        End If
        If oNode.OrderNode9Flag = 0 Then
            ctOrderNode9Flag.Locked = True
        End If
        If oNode.OrderNode10Flag = 0 Then
            ctOrderNode10Flag.Locked = True
        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim strSQL As String
        ' The node is found again here because oNode is not kept between requests. If no row
        ' exists, nothing is saved and no alert is shown.
        strSQL = "select OrderNodeID from SvcOrderNode where OrderBillID=" & lMainKey
        Dim tb As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If tb.Rows.Count > 0 Then
            If oNode.LoadFromDB(CInt(tb.Rows(0).Item("OrderNodeID"))) Then
                ' This must follow LoadFromDB so that node fields not shown on this page keep
                ' their stored values when SaveToDB runs.
                SaveToObj()
                ViewState.Item("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.ossModify
                Dim oOBL As New AWSvcMain.SvcOrderBill
                oOBL.SetService(G_objService)
                If oNode.SaveToDB Then
                    If oOBL.LoadFromDB(lMainKey) Then
                        ' The flags are tested from highest to lowest, so the last reached step
                        ' wins. For example, flags 1, 2 and 5 set with 6 to 10 clear give
                        ' ostARCargoGet. When flag 10 is 1, or no flag is 1, the loaded status is
                        ' kept and the order is still saved.
                        If oNode.OrderNode10Flag = 1 Then
                        ElseIf oNode.OrderNode9Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostConsigneeConfirm
                        ElseIf oNode.OrderNode7Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostMainPointMiles
                        ElseIf oNode.OrderNode6Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostUnLoadSure
                        ElseIf oNode.OrderNode5Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostARCargoGet
                        ElseIf oNode.OrderNode4Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostSctiConfirm
                        ElseIf oNode.OrderNode3Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostCSCCreate
                        ElseIf oNode.OrderNode2Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostLoadRequest
                        ElseIf oNode.OrderNode1Flag = 1 Then
                            oOBL.StatusOrderBillType = AWSysBase.SysConst.SvcOrderStatusTypeConstants.ostBillCreated
                        End If
                        ' The order is saved only after the node save succeeded. Each failure
                        ' point shows its own alert.
                        If oOBL.SaveToDB(-1) Then
                            Response.Write("<script>alert('Save Successfully!');</script>")
                        Else
                            Response.Write("<script>alert('oOBLSaveFalse!');</script>")
                        End If
                    Else
                        Response.Write("<script>alert('oOBLLoadFromDBFalse!');</script>")
                    End If
                Else
                    Response.Write("<script>alert('oNodeSaveFalse!');</script>")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each control receives the flag of the same number. SaveToObj copies the values back in the
    ''' same pairing.
    ''' </summary>
    Private Sub ShowFrObj()
        ctOrderNode1Flag.Value = oNode.OrderNode1Flag
        ctOrderNode2Flag.Value = oNode.OrderNode2Flag
        ctOrderNode3Flag.Value = oNode.OrderNode3Flag
        ctOrderNode4Flag.Value = oNode.OrderNode4Flag
        ctOrderNode5Flag.Value = oNode.OrderNode5Flag
        ctOrderNode6Flag.Value = oNode.OrderNode6Flag
        ctOrderNode7Flag.Value = oNode.OrderNode7Flag
        ctOrderNode9Flag.Value = oNode.OrderNode9Flag
        ctOrderNode10Flag.Value = oNode.OrderNode10Flag
    End Sub

    Private Sub SaveToObj()
        oNode.OrderNode1Flag = ctOrderNode1Flag.Value
        oNode.OrderNode2Flag = ctOrderNode2Flag.Value
        oNode.OrderNode3Flag = ctOrderNode3Flag.Value
        oNode.OrderNode4Flag = ctOrderNode4Flag.Value
        oNode.OrderNode5Flag = ctOrderNode5Flag.Value
        oNode.OrderNode6Flag = ctOrderNode6Flag.Value
        oNode.OrderNode7Flag = ctOrderNode7Flag.Value
        oNode.OrderNode9Flag = ctOrderNode9Flag.Value
        oNode.OrderNode10Flag = ctOrderNode10Flag.Value

    End Sub


    Private Sub PrvCheck()

    End Sub
End Class
