Namespace Global.AWCRMBase
    ''' <summary>An order a customer sent by mail (table CRMByMail, key ID).</summary>
    Public Class CRMByMail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("CRMByMail", "ID")
        End Sub

        Public Property ID As Integer
        Public Property OrderBillCode As String
        Public Property DRCode As String
        Public Property CustomerNo As String
        Public Property FixCarrierNo As String
        Public Property Shipper As String
        Public Property ShipperPersonNo As String
        Public Property ShipperTel As String
        Public Property Consignee As String
        Public Property ConsigneePerson As String
        Public Property ConsigneeTel As String
        Public Property LoadProvinceNo As String
        Public Property LoadCityNo As String
        Public Property LoadAreaNo As String
        Public Property DestProvinceNo As String
        Public Property DestCityNo As String
        Public Property DestAreaNo As String
        Public Property CtlCCapDate As Date
        Public Property FixArriveDate As Date
        Public Property OrderBillNote As String
        Public Property MailContent As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date

        ''' <summary>SysFlowNo rule that numbers orders taken by mail.</summary>
        Public Const FlowNoCRMByMail As Integer = 9903

        ''' <summary>The code of a new order taken by mail: the next number of flow rule 9903.</summary>
        Public Function makeQuotedPriceCode() As String
            Return m_objService.FL_GenerateFlowNo(FlowNoCRMByMail, "")
        End Function
    End Class
End Namespace
