Namespace Global.AWFMSMain
    ''' <summary>A customer's supply-chain order (table OMSCusOrder, key OMSOrderID): its purchase order (POSONO,
    ''' one order per PO), customer, supplier, delivery and totals. LoadOMS turns it into a logistics order.</summary>
    Public Class OMSCusOrder
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table OMSCusOrder with the integer key OMSOrderID, which LoadOMS
            ' loads by.
            MyBase.New("OMSCusOrder", "OMSOrderID")
        End Sub

        Public Property OMSOrderID As Integer
        ''' <summary>
        ''' The string properties default to "" so they hold no Nothing on a new object. POSONO is
        ''' the number that POISrepeat checks and that LoadOMS matches on.
        ''' </summary>
        Public Property POSONO As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property CustomerNo As String = ""
        Public Property Contactor As String = ""
        Public Property Tel As String = ""
        Public Property FAX As String = ""
        Public Property Mail As String = ""
        Public Property PayDate As Date
        Public Property ExpDevDate As Date
        Public Property ActDevDate As Date
        Public Property PaymentType As Integer
        Public Property GoodsType As Integer
        Public Property ShpAddress As String = ""
        Public Property CargoType As Integer
        Public Property ContractCode As String = ""
        Public Property SalesNo As String = ""
        Public Property DepNo As String = ""
        Public Property Remarks As String = ""
        Public Property TolPakQty As Decimal
        Public Property TolWeight As Decimal
        Public Property TolGoodsQty As Decimal
        Public Property TolAmount As Decimal
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String = ""
        Public Property ContactorNo As String = ""
        Public Property CustomNo As String = ""
        Public Property SupplyNo As String = ""
        Public Property Contactor1 As String = ""
        Public Property Tel1 As String = ""
        Public Property Fax1 As String = ""
        Public Property Mail1 As String = ""
        Public Property DelivAddress As String = ""
        Public Property DelivAgentNo As String = ""
        Public Property SupplyType As Integer

        ''' <summary>True when no other order has the purchase order number strPOSONO (an empty one is refused).</summary>
        Public Function POISrepeat(ByVal strPOSONO As String) As Boolean
            ' The message is cleared first, so a passing check leaves no text from an earlier
            ' call.
            ErrorMessage = ""
            ' Appending "" turns Nothing into "", so a null PO is refused just like a blank or
            ' space-only one.
            If Trim(strPOSONO & "").Length = 0 Then
                ErrorMessage = "PO号不能为空!"
                Return False
            End If
            ' Rows with this object's own OMSOrderID are excluded, so a stored order does not
            ' clash with itself. On a new object the ID is still 0 by default.
            If m_objService.DB_CmdTable("Select OMSOrderID From OMSCusOrder Where POSONO=? And OMSOrderID<>?", Trim(strPOSONO), OMSOrderID).Rows.Count = 0 Then Return True
            ErrorMessage = "PO号 " & strPOSONO & " 已存在!"
            Return False
        End Function

        ''' <summary>The logistics order (OMSLSOrder) of order lOMSOrderID, found by its purchase order number or
        ''' made from the order: customer, contacts, supplier, delivery and totals. lSupplyID is its key.</summary>
        Public Function LoadOMS(ByVal lOMSOrderID As Integer, ByRef lSupplyID As Integer) As Boolean
            ' The fields copied below come from this load of order lOMSOrderID. If the load fails,
            ' the function returns False and creates no logistics order.
            If Not LoadFromDB(lOMSOrderID) Then Return False
            ' An existing logistics order with exactly this POSONo is reused, lowest ID first, so
            ' a repeat call makes no duplicate. The match is on the whole text, so an order whose
            ' POSONo reads "PO1,PO2" is not found for "PO1".
            Dim oFound As DataTable = m_objService.DB_CmdTable("Select OMSLSOrderID From OMSLSOrder Where POSONo=? Order By OMSLSOrderID", POSONO)
            If oFound.Rows.Count > 0 Then
                ' Returns the found key without touching that order's fields.
                lSupplyID = CInt(m_objService.SB_MyVal(oFound.Rows(0)(0)))
                Return True
            End If
            Dim oLS As New OMSLSOrder
            ' The new object is given this object's service, so it reads and writes through the
            ' same connection.
            oLS.SetService(m_objService)
            ' The order code comes from SvcComm.MakeLSCode before anything is saved.
            oLS.LSOrderCode = SvcComm.MakeLSCode(m_objService)
            oLS.POSONo = POSONO
            oLS.SupplyType = SupplyType
            oLS.CustomerNo = CustomerNo
            ' The contact number, not the Contactor name, goes into the logistics order's
            ' Contactor. The second contact set (Contactor1 to Mail1) is copied field by field.
            oLS.Contactor = ContactorNo
            oLS.Tel = Tel
            oLS.Fax = FAX
            oLS.Mail = Mail
            ' The supplier becomes the actual shipper; the delivery agent and delivery address
            ' become AgentNO and ConsigneeAddress.
            oLS.ActShipperNo = SupplyNo
            oLS.Contactor1 = Contactor1
            oLS.Tel1 = Tel1
            oLS.Fax1 = Fax1
            oLS.Mail1 = Mail1
            oLS.AgentNO = DelivAgentNo
            oLS.ConsigneeAddress = DelivAddress
            oLS.CargoType = CargoType
            oLS.SalesNo = SalesNo
            oLS.DepartmentNo = DepNo
            ' The package count and weight fill the totals. VolCount is not set here; MakeLSTotal
            ' later recomputes all three from the order's lines.
            oLS.QtyCount = TolPakQty
            oLS.WeightCount = TolWeight
            oLS.DeliveryDate = ExpDevDate
            oLS.MakingDate = Now
            ' The maker is the current employee number, read from parameter SysParaID_Emp.
            oLS.MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            ' If the save fails, the logistics order's message is passed up and lSupplyID is left
            ' unchanged.
            If Not oLS.SaveToDB() Then
                ErrorMessage = oLS.ErrorMessage
                Return False
            End If
            ' lSupplyID takes the logistics order's key as it stands after the save.
            lSupplyID = oLS.OMSLSOrderID
            Return True
        End Function
    End Class
End Namespace
