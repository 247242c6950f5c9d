Namespace Global.AWCRMBase
    ''' <summary>A project of a CRM customer (table CRMProObject, key CRMProObjectNo; new numbers: flow rule 1404).</summary>
    Public Class CRMProObject
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMProObject with the string key CRMProObjectNo. No method
            ' in this class draws a number from a flow rule.
            MyBase.New("CRMProObject", "CRMProObjectNo")
        End Sub

        Public Property CRMProObjectNo As String
        Public Property CRMProObjectName As String
        Public Property DiscussStagFlag As Integer
        ''' <summary>
        ''' The project's owning customer, identified by CRMBase's key.
        ''' </summary>
        Public Property CRMBaseNo As String
        Public Property CRMProObjectType As String
        Public Property ResponsiblePerNo As String
        Public Property BillingInformation As String
        Public Property CRMProObjectNote As String
        Public Property MakingPersonNo As String
        Public Property Makingdate As Date
        Public Property lastpersonNo As String
        Public Property LastDate As Date
        Public Property RemberCode As String
        Public Property ProtocolNote As String
        Public Property ProfitPersonNo As String
        ''' <summary>
        ''' An integer flag like the ValidFlag on the other CRM classes; no code in this class reads
        ''' it.
        ''' </summary>
        Public Property ValidFlag As Integer

        ''' <summary>Reads the project whose number is strCRMProObjectNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strCRMProObjectNo As String) As Boolean
            ' Reads the project by number through the base class's key lookup; the Boolean reports
            ' success.
            Return LoadFromDBKey(strCRMProObjectNo)
        End Function
    End Class
End Namespace
