Namespace Global.AWSvcMain
    ''' <summary>A customer's own code for a material (table MTMaterialMapping, key MaterialMappingID).</summary>
    Public Class MTMaterialMapping
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTMaterialMapping with MaterialMappingID as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTMaterialMapping", "MaterialMappingID")
        End Sub

        ''' <summary>
        ''' The key is an Integer, unlike the String keys of the master tables.
        ''' </summary>
        Public Property MaterialMappingID As Integer
        ''' <summary>
        ''' MaterialNo names the material; CustomerMaterialCode holds the customer's own code for
        ''' it.
        ''' </summary>
        Public Property MaterialNo As String
        Public Property MaterialMappingCode As String
        ''' <summary>
        ''' ObjectNo is the customer, a key of MTObject.
        ''' </summary>
        Public Property ObjectNo As String
        Public Property CustomerMaterialCode As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property ValidFlag As Integer
    End Class
End Namespace
