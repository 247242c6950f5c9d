Namespace Global.AWSvcMain
    ''' <summary>A voyage of a vessel at the port: its dates at the terminal (table VslvoyagePort, key VslvoyagePortID).</summary>
    Public Class VslvoyagePort
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base constructor ties the class to table VslvoyagePort with key field
        ''' VslvoyagePortID; a new object with key 0 is inserted and takes the database's key.
        ''' </summary>
        Public Sub New()
            MyBase.New("VslvoyagePort", "VslvoyagePortID")
        End Sub

        Public Property VslvoyagePortID As Integer
        ''' <summary>
        ''' The text properties start as "", and ClearData copies them from a fresh instance, so a
        ''' cleared object has "" here too.
        ''' </summary>
        Public Property IMOCode As String = ""
        Public Property VessleCode As String = ""
        Public Property VessleNameE As String = ""
        Public Property Voyage As String = ""
        Public Property CarrierCode As String = ""
        Public Property CarrierNo As String = ""
        Public Property PortReginNo As String = ""
        Public Property PortReginName As String = ""
        ''' <summary>
        ''' An unset date (Date.MinValue) is written as NULL, and NULL reads back as Date.MinValue.
        ''' </summary>
        Public Property PortOpenDate As Date
        Public Property PortCutDate As Date
        Public Property AnchorDate As Date
        Public Property ETDDate As Date
        Public Property ATDDate As Date
    End Class
End Namespace
