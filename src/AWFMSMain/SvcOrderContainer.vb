Namespace Global.AWFMSMain
    ''' <summary>
    ''' A container an order needs (table SvcOrderContainer, key OrderContainerID): its type, the
    ''' yard container given to it (ContainerCode), its container bill (ConBillID, SvcConBill) and its
    ''' management record (ConMConID, Fennoza.AWConManage).
    ''' </summary>
    Public Class SvcOrderContainer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderContainer", "OrderContainerID")
        End Sub

        Public Property OrderContainerID As Integer
        Public Property OrderBillID As Integer
        Public Property ContainerTypeNo As String
        Public Property ContainerCode As String
        Public Property ConBillID As Integer
        Public Property ConMConID As Integer

        ''' <summary>
        ''' The container bill (SvcConBill) of order container lOrderContainerID, of its order, type and
        ''' code; refused when it has one already.
        ''' </summary>
        Public Function MakingConBill(ByVal lOrderContainerID As Integer) As Boolean
            If Not LoadFromDB(lOrderContainerID) Then Return False
            If ConBillID > 0 Then ErrorMessage = "已生成装箱单，不能重复操作!" : Return False
            ConBillID = CInt(m_objService.DB_CmdTable("Insert Into SvcConBill (OrderBillID, ContainerTypeNo, ContainerCode) Values (?, ?, ?) Returning ConBillID",
                                                      OrderBillID, ContainerTypeNo & "", ContainerCode & "").Rows(0)(0))
            Return SaveToDB()
        End Function

        ''' <summary>
        ''' The management record of the container given to this order container: a new one taken out
        ''' of the yard empty (lConMConID below 1), else the record lConMConID; the yard container
        ''' points at it too.
        ''' </summary>
        Public Function MakeConMCon(ByVal lConMConID As Integer) As Boolean
            Dim oMTCon As New Fennoza.AWConManage.ConMTContainer
            oMTCon.SetService(m_objService)
            If Not oMTCon.LoadFromDB(ContainerCode) Then ErrorMessage = oMTCon.ErrorMessage : Return False
            If lConMConID < 1 Then
                Dim oConCB As New Fennoza.AWConManage.ConCBMain
                oConCB.SetService(m_objService)
                oConCB.Obj_ConMain.ContainerCode = oMTCon.ContainerCode
                oConCB.Obj_ConMain.ContainerTypeNo = oMTCon.ContainerTypeNo
                oConCB.Obj_ConMain.DepartmentNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Br)
                oConCB.Obj_ConMain.MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                oConCB.Obj_ConMain.MakingDate = Now
                oConCB.Obj_ConStatus.EmptyFullFlag = 1
                oConCB.Obj_ConStatus.ValidFlag = 1
                oConCB.Obj_ConStatus.OpStatusType = 1
                oConCB.Obj_ConStatus.OperatePersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                oConCB.Obj_ConStatus.OperateDate = Now
                If Not oConCB.SaveToDB() Then ErrorMessage = oConCB.ErrorMessage : Return False
                lConMConID = oConCB.Obj_ConMain.ConMConID
            End If
            oMTCon.ConManageID = lConMConID
            ConMConID = lConMConID
            Return oMTCon.SaveToDB() AndAlso SaveToDB()
        End Function
    End Class
End Namespace
