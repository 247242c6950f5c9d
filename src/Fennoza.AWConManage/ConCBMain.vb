Namespace Global.Fennoza.AWConManage
    ''' <summary>The export or import side of a managed container: the order it serves (Obj_ConMImEx).</summary>
    Public Class ConCBImEx
        Public ReadOnly Property Obj_ConMImEx As New ConMImEx
    End Class

    ''' <summary>The export or import yard operation of a managed container (Obj_ConOP).</summary>
    Public Class ConCBOP
        Public ReadOnly Property Obj_ConOP As New ConMOP
    End Class

    ''' <summary>
    ''' A container taken from the yard with its management: the record (Obj_ConMain), the order it
    ''' goes out for or comes in with (Obj_Export / Obj_Import), their yard operations (Obj_ExOP /
    ''' Obj_ImOP), its status (Obj_ConStatus) and the operation it waits for (Obj_Operate). A side is
    ''' written when it names an order, an operation when it has a type.
    ''' </summary>
    Public Class ConCBMain
        Private m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""
        Public ReadOnly Property Obj_ConMain As New ConMContainer
        Public ReadOnly Property Obj_Export As New ConCBImEx
        Public ReadOnly Property Obj_Import As New ConCBImEx
        Public ReadOnly Property Obj_ExOP As New ConCBOP
        Public ReadOnly Property Obj_ImOP As New ConCBOP
        Public ReadOnly Property Obj_ConStatus As New ConMStatus
        Public ReadOnly Property Obj_Operate As New ConMOperate

        Private Function Parts() As AWSysBase.SysBusinessObject()
            Return {Obj_ConMain, Obj_Export.Obj_ConMImEx, Obj_Import.Obj_ConMImEx, Obj_ExOP.Obj_ConOP, Obj_ImOP.Obj_ConOP, Obj_ConStatus, Obj_Operate}
        End Function

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
            For Each oPart In Parts()
                oPart.SetService(oService)
            Next
        End Sub

        ''' <summary>Writes the record, then its parts on it; the record keeps its status and operation.</summary>
        Public Function SaveToDB() As Boolean
            ErrorMessage = ""
            If Not Save(Obj_ConMain) Then Return False
            Dim lID As Integer = Obj_ConMain.ConMConID
            For Each oSide In {Obj_Export.Obj_ConMImEx, Obj_Import.Obj_ConMImEx}
                oSide.ConMConID = lID
                If oSide.OrderBillID > 0 AndAlso Not Save(oSide) Then Return False
            Next
            For Each oOP In {Obj_ExOP.Obj_ConOP, Obj_ImOP.Obj_ConOP}
                oOP.ConMConID = lID
                If oOP.ConOpType > 0 AndAlso Not Save(oOP) Then Return False
            Next
            Obj_ConStatus.ConMConID = lID
            Obj_Operate.ConMConID = lID
            Obj_Operate.OpStatusType = Obj_ConStatus.OpStatusType
            If Not Save(Obj_ConStatus) OrElse Not Save(Obj_Operate) Then Return False
            Obj_ConMain.ConStatusID = Obj_ConStatus.ConMStatusID
            Obj_ConMain.ConOperateID = Obj_Operate.ConOperateID
            Return Save(Obj_ConMain)
        End Function

        Private Function Save(ByVal oPart As AWSysBase.SysBusinessObject) As Boolean
            If oPart.SaveToDB() Then Return True
            ErrorMessage = oPart.ErrorMessage
            Return False
        End Function

        ''' <summary>Deletes management record lConMConID with all its parts; False when there is no such record.</summary>
        Public Function Delete(ByVal lConMConID As Integer) As Boolean
            For Each strTable In {"ConMImEx", "ConMOP", "ConMStatus", "ConMOperate"}
                m_objService.DB_CmdTable("Delete From " & strTable & " Where ConMConID=?", lConMConID)
            Next
            Return m_objService.DB_CmdTable("Delete From ConMContainer Where ConMConID=? Returning ConMConID", lConMConID).Rows.Count > 0
        End Function
    End Class
End Namespace
