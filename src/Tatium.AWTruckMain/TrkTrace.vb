Namespace Global.Tatium.AWTruckMain
    ''' <summary>A trace (tracking) entry of a truck order or car bill (table TrkTrace, key TrkTraceID).</summary>
    Public Class TrkTrace
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The table name and key column go to the base object; TrkTraceID below holds that key.
        ''' </summary>
        Public Sub New()
            MyBase.New("TrkTrace", "TrkTraceID")
        End Sub

        Public Property TrkTraceID As Integer
        Public Property TrkCarBillID As Integer
        Public Property OrderBillID As Integer
        Public Property CurrCBLStatus As Integer
        Public Property CurrOBLStatus As Integer
        Public Property TraceVisType As Integer
        ''' <summary>
        ''' Longitude and latitude are Decimal, so coordinates keep their exact decimal digits with
        ''' no binary floating-point rounding.
        ''' </summary>
        Public Property TrcLongitude As Decimal
        Public Property TrcLatitude As Decimal
        Public Property TraceAddress As String = ""
        Public Property TraceNote As String = ""
        ''' <summary>
        ''' ShowDate and MakingDate are separate Date fields, and each keeps the minimum Date value
        ''' until it is set.
        ''' </summary>
        Public Property ShowDate As Date
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
    End Class
End Namespace
