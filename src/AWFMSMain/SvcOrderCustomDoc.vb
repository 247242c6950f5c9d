Namespace Global.AWFMSMain
    ''' <summary>A customs document of a house bill (table SvcOrderCustomDoc, key OrderCustomDocID): who handed it in,
    ''' got it back, finished and granted it, and the duties on it.</summary>
    Public Class SvcOrderCustomDoc
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderCustomDoc", "OrderCustomDocID")
        End Sub

        ''' <summary>
        ''' The document holds both OrderBillID and HBillID, and nothing in this class keeps the two
        ''' in step.
        ''' </summary>
        Public Property OrderCustomDocID As Integer
        Public Property CustomDocCode As String
        Public Property OrderBillID As Integer
        Public Property HBillID As Integer
        Public Property CustomDocNo As String
        Public Property LatestPersonNo As String
        Public Property LatestDate As Date
        Public Property POSONO As String
        Public Property UNO As String
        ''' <summary>
        ''' Tariff, TaxDuty, consumption and Specialtariff are Decimal amounts, 0 until set. Nothing
        ''' here works any of them out from another.
        ''' </summary>
        Public Property Tariff As Decimal
        Public Property TaxDuty As Decimal
        Public Property ExpressCorp As String
        Public Property ExpressCode As String
        Public Property Doc1Note As String
        ''' <summary>
        ''' Commit, Return, Over and Grant each keep an Integer flag, a Date and a person number
        ''' side by side. This class sets none of them, so the caller must keep each flag, date and
        ''' person consistent.
        ''' </summary>
        Public Property CommitFlag As Integer
        Public Property CommitDate As Date
        Public Property CommitPersonNo As String
        Public Property ReturnFlag As Integer
        Public Property ReturnDate As Date
        Public Property ReturnPersonNo As String
        Public Property OverFlag As Integer
        Public Property OverDate As Date
        Public Property OverPersonNo As String
        Public Property GrantFlag As Integer
        Public Property GrantDate As Date
        Public Property GrantPersonNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property CusDocNumber As String
        Public Property consumption As Decimal
        Public Property Specialtariff As Decimal
    End Class
End Namespace
