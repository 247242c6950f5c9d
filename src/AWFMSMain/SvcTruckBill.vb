Namespace Global.AWFMSMain
    ''' <summary>A trucking order (SvcTruckBill) on a dispatch car bill (CarBillID): its status and when it left.</summary>
    Public Class SvcTruckBill
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>Flow-number rule (SysFlowNo) of trucking order codes.</summary>
        Public Const FlowNoIndex As Integer = 17002

        Public Sub New()
            MyBase.New("SvcTruckBill", "TruckBillID")
        End Sub

        Public Property TruckBillID As Integer
        Public Property TruckBillCode As String
        Public Property CarBillID As Integer
        Public Property StatusTruckFlag As Integer
        Public Property ActDepDate As Date
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property TransportType As Integer
        Public Property BadQtyCount As Decimal
        Public Property TrkCustomerNo As String
        Public Property CargoAddress As String
        Public Property CusWearHouseNo As String
        Public Property CusWHAddress As String
        Public Property ArrangePersonNo As String
        Public Property ArrangeDate As Date
        Public Property ProcessFrmDate As Date
        Public Property ProcessToDate As Date
        Public Property OverDate As Date
        Public Property TrkQtyCount As Decimal
        Public Property CarQtyCount As Decimal
        Public Property TrkVolumnCount As Decimal
        Public Property TrkWeightCount As Decimal
        Public Property LinkManNo1 As String
        Public Property LinkTel1 As String

        ''' <summary>Saves the trucking order; one that has no code yet is given the next one of its flow-number rule.</summary>
        Public Function SaveToDBTMS() As Boolean
            If Len(Trim(TruckBillCode & "")) = 0 Then
                TruckBillCode = m_objService.FL_GenerateFlowNo(FlowNoIndex)
            End If
            Return SaveToDB()
        End Function

        Public Property OrderBillID As Integer
        Public Property HBillID As Integer
        Public Property DistantCount As Decimal
        Public Property TruckCode As String = ""
        Public Property SendCompanyNo As String = ""
        Public Property ClassNo As String = ""
        Public Property RetCompanyNo As String = ""
        Public Property TruckCarType As Integer
        Public Property TruckBillType As Integer
        Public Property TruckCompanyNo As String = ""
        Public Property TrkResultDate As Date
        Public Property GettingAddress As String = ""
        Public Property GetContactor As String = ""
        Public Property GetTel As String = ""
        Public Property GetBegDate As Date
        Public Property SendingAddress As String = ""
        Public Property SendContactor As String = ""
        Public Property SendTel As String = ""
        Public Property SendBegDate As Date
        Public Property TruckNote As String = ""
        Public Property ProcessNote As String = ""
    End Class
End Namespace
