Namespace Global.Tatium.AWTruckMain
    ''' <summary>A contact person of an address (table TsObjAddressContact, key TsObjAddressContactID).</summary>
    Public Class TsObjAddressContact
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The table name and key column go to the base object; TsObjAddressContactID below holds
        ''' that key.
        ''' </summary>
        Public Sub New()
            MyBase.New("TsObjAddressContact", "TsObjAddressContactID")
        End Sub

        Public Property TsObjAddressContactID As Integer
        Public Property TsObjAddressID As Integer
        ''' <summary>
        ''' Unlike the truck classes above, these string properties have no initializer, so on a new
        ''' contact they stay Nothing until set.
        ''' </summary>
        Public Property ContactNo As String
        Public Property ContactName As String
        Public Property ContactTel As String
        Public Property ContactMail As String
        Public Property ContactMobile As String
        ''' <summary>
        ''' Integer fields such as ContactType, ValidFlag and DeleteFlag start at zero on a new
        ''' object.
        ''' </summary>
        Public Property ContactType As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
    End Class
End Namespace
