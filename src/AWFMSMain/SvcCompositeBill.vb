Namespace Global.AWFMSMain
    ''' <summary>A freight bill made of a main record and its parts: each part is a row of its own whose key
    ''' the main record holds (SvcHBill.OrderCustomerID, SvcOrderBill.OrderPortID, ...). Loading reads the main
    ''' record and then each part it points at; saving writes each part first, then the main record with the
    ''' parts' keys.</summary>
    Public MustInherit Class SvcCompositeBill
        Protected m_objService As AWSysBase.SysServer
        Private m_oMain As AWSysBase.SysBusinessObject
        Private ReadOnly m_aParts As New List(Of KeyValuePair(Of String, AWSysBase.SysBusinessObject))
        ' the key field of a part named otherwise on the part than on the main (OrderSubQtyID -> OrderQuantityID)
        Private ReadOnly m_oPartKeys As New Dictionary(Of AWSysBase.SysBusinessObject, String)

        Public Property ErrorMessage As String = ""
        Public Property ObjStatus As Integer

        ''' <summary>The main record, whose key is the bill's key.</summary>
        Protected Sub SetMain(ByVal oMain As AWSysBase.SysBusinessObject)
            m_oMain = oMain
        End Sub

        ''' <summary>A part whose key the main record holds in its property strKeyOnMain.</summary>
        Protected Sub AddPart(ByVal strKeyOnMain As String, ByVal oPart As AWSysBase.SysBusinessObject, Optional ByVal strKeyOnPart As String = Nothing)
            m_aParts.Add(New KeyValuePair(Of String, AWSysBase.SysBusinessObject)(strKeyOnMain, oPart))
            If strKeyOnPart IsNot Nothing Then m_oPartKeys(oPart) = strKeyOnPart
        End Sub

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
            m_oMain.SetService(oService)
            For Each oPart In m_aParts
                oPart.Value.SetService(oService)
            Next
        End Sub

        Public Sub ClearData(Optional ByVal bKeepKey As Boolean = False)
            m_oMain.ClearData(bKeepKey)
            For Each oPart In m_aParts
                oPart.Value.ClearData()
            Next
            ErrorMessage = ""
            ObjStatus = m_oMain.ObjStatus
        End Sub

        Public Function LoadFromDB(ByVal lKeyID As Long) As Boolean
            ClearData()
            If Not m_oMain.LoadFromDB(lKeyID) Then
                ErrorMessage = m_oMain.ErrorMessage
                Return False
            End If
            For Each oPart In m_aParts
                Dim lPartID As Long = CLng(m_objService.SB_MyVal(CallByName(m_oMain, oPart.Key, CallType.Get)))
                If lPartID > 0 AndAlso Not oPart.Value.LoadFromDB(lPartID) Then
                    ErrorMessage = oPart.Value.ErrorMessage
                    Return False
                End If
            Next
            ObjStatus = m_oMain.ObjStatus
            Return True
        End Function

        Public Overridable Function SaveToDB() As Boolean
            For Each oPart In m_aParts
                If Not oPart.Value.SaveToDB() Then
                    ErrorMessage = oPart.Value.ErrorMessage
                    Return False
                End If
                CallByName(m_oMain, oPart.Key, CallType.Let, CallByName(oPart.Value, If(m_oPartKeys.ContainsKey(oPart.Value), m_oPartKeys(oPart.Value), oPart.Key), CallType.Get))
            Next
            If Not m_oMain.SaveToDB() Then
                ErrorMessage = m_oMain.ErrorMessage
                Return False
            End If
            ObjStatus = m_oMain.ObjStatus
            Return True
        End Function
    End Class
End Namespace
