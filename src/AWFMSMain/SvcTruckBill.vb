Namespace Global.AWFMSMain
    ''' <summary>A trucking order (SvcTruckBill) on a dispatch car bill (CarBillID): its status and when it left.</summary>
    Public Class SvcTruckBill
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>Flow-number rule (SysFlowNo) of trucking order codes.</summary>
        Public Const FlowNoIndex As Integer = 17002

        ''' <summary>
        ''' Gives the base class the table SvcTruckBill and key TruckBillID, which LoadFromDB and
        ''' SaveToDB (called by SaveToDBTMS) work against.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcTruckBill", "TruckBillID")
        End Sub

        Public Property TruckBillID As Integer
        ''' <summary>
        ''' TruckBillCode starts as Nothing. SaveToDBTMS fills it when it is Nothing, empty or only
        ''' spaces, and leaves any other value as set.
        ''' </summary>
        Public Property TruckBillCode As String
        Public Property CarBillID As Integer
        Public Property StatusTruckFlag As Integer
        ''' <summary>
        ''' A Date never set holds Date.MinValue. ArrangeDate, ProcessFrmDate, ProcessToDate and
        ''' OverDate each have a String partner further down (ArrangeTime, ProcessFrmTime,
        ''' ProcessToTime, OverTime), so one moment is split between a Date and a String.
        ''' </summary>
        Public Property ActDepDate As Date
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property TransportType As Integer
        ''' <summary>
        ''' BadQtyCount and the later BadQty are separate Decimal properties, and nothing in this
        ''' class ties one to the other.
        ''' </summary>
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
        ''' <summary>
        ''' OrderBillID here and HBillID further down are both plain Integers. Either can be 0 when
        ''' the trucking order is not tied to that kind of bill.
        ''' </summary>
        Public Property OrderBillID As Integer
        Public Property DeliveryCityNo As String
        Public Property DeliveryAreaNo As String
        Public Property DeliveryDestination As String
        Public Property TransferResult As Integer
        Public Property TrkResultDate As Date
        Public Property TrkResultNote As String

        ' SvcTruckBillRec: the rest of the order's form
        Public Property TruckCompanyNo As String
        Public Property DepartmentNo As String
        Public Property OverPersonNo As String
        Public Property GettingAddress As String
        Public Property LoadingAddress As String
        Public Property SendingAddress As String
        Public Property TruckNote As String
        Public Property ClassNo As String
        Public Property GetContactor As String
        Public Property GetTel As String
        Public Property GetFax As String
        Public Property TkContainerChar As String
        Public Property TkContainerCode As String
        Public Property TkSealCode As String
        Public Property TruckFeeNote As String
        Public Property ProcessNote As String
        Public Property ArrangeTime As String
        Public Property ProcessFrmTime As String
        Public Property ProcessToTime As String
        Public Property OverTime As String
        Public Property GetCompanyNo As String
        Public Property LoadCompanyNo As String
        Public Property SendCompanyNo As String
        Public Property RetCompanyNo As String
        Public Property ReturnAddress As String
        Public Property LoadContactor As String
        Public Property LoadTel As String
        Public Property LoadFax As String
        Public Property SendContactor As String
        Public Property SendTel As String
        Public Property SendFax As String
        Public Property RetContactor As String
        Public Property RetTel As String
        Public Property RetFax As String
        Public Property GetBegDate As Date
        Public Property LoadBegDate As Date
        Public Property SendBegDate As Date
        Public Property RetBegDate As Date
        Public Property TruckCode As String
        Public Property FullEmptyFlag As Integer
        Public Property TruckCarType As Integer
        Public Property DistantCount As Decimal
        Public Property OilCount As Decimal
        Public Property TruckLoadNo As String
        Public Property TruckDestNo As String
        Public Property SendAddressNo As String
        Public Property LoadingProvinceNo As String
        Public Property LoadingCityNo As String
        Public Property LoadingAreaNo As String
        Public Property LoadingDestination As String
        Public Property DeliveryProvinceNo As String
        Public Property TruckBillType As Integer
        Public Property TrkResultPerSon As String
        Public Property FeeWeightCount As Decimal

        ''' <summary>Saves the trucking order; one that has no code yet is given the next one of its flow-number rule.</summary>
        Public Function SaveToDBTMS() As Boolean
            ' Appending "" turns Nothing into an empty string, and Trim drops spaces. A code of "
            ' " therefore gives Len 0, and a new code is drawn; a code of "T01" gives Len 3 and is
            ' only saved.
            If Len(Trim(TruckBillCode & "")) = 0 Then
                ' The code is assigned before SaveToDB runs. If the save then fails, the object
                ' keeps the drawn code, and a second call saves that same code instead of drawing
                ' another.
                TruckBillCode = m_objService.FL_GenerateFlowNo(FlowNoIndex)
            End If
            ' The result is whatever SaveToDB reports. The code step above has no failure path of
            ' its own here.
            Return SaveToDB()
        End Function

        ''' <summary>
        ''' From here on, every String starts as an empty string, unlike the strings above, which
        ''' stay Nothing until set.
        ''' </summary>
        Public Property HBillID As Integer
        Public Property TrkOpType As Integer
        Public Property TruckWholeType As Integer
        Public Property LatestPersonNo As String = ""
        Public Property LatestDate As Date
        Public Property DisPersonNo As String = ""
        Public Property DisDate As Date
        ''' <summary>
        ''' OverFlag is an Integer, 0 when unset. It is stored apart from OverDate and OverPersonNo
        ''' above, and nothing here sets them together.
        ''' </summary>
        Public Property OverFlag As Integer
        Public Property TrkTel As String = ""
        Public Property TrkLinkMan As String = ""
        Public Property TrkOPNo As String = ""
        Public Property TrkSendName As String = ""
        Public Property WMSNote As String = ""
        Public Property TrkResultDoc As String = ""
        Public Property BadQty As Decimal
        Public Property LinkTel2 As String = ""
        Public Property LinkFax2 As String = ""
        Public Property LinkMail2 As String = ""
        Public Property LinkManNo3 As String = ""
        Public Property LinkTel3 As String = ""
        Public Property LinkFax3 As String = ""
        Public Property LinkMail3 As String = ""
        Public Property ReturnCompanyNo As String = ""
        Public Property UnloadingType As Integer

        ''' <summary>The next trucking order code of the flow-number rule.</summary>
        Public Function MakeTruckCode() As String
            ' Uses the same rule, 17002, as SaveToDBTMS. A code taken here and put into
            ' TruckBillCode before SaveToDBTMS is not blank, so that save keeps it and draws no
            ' second code.
            Return m_objService.FL_GenerateFlowNo(FlowNoIndex)
        End Function
    End Class
End Namespace
