Namespace Global.Tatium.AWWMSMain
    ''' <summary>Temperature and humidity readings and alert levels of a warehouse (table ObjHumidity, key ObjHumidityID).</summary>
    Public Class ObjHumidity
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The key is an Integer ID, so it is 0 on a new record.
            MyBase.New("ObjHumidity", "ObjHumidityID")
        End Sub

        Public Property ObjHumidityID As Integer
        ''' <summary>
        ''' CollectionDate is a Date and holds Date's default value until set.
        ''' </summary>
        Public Property CollectionDate As Date
        ''' <summary>
        ''' Readings are Doubles and start at 0, so a new record cannot tell an unset reading from a
        ''' real 0.
        ''' </summary>
        Public Property InTemperature As Double
        Public Property OutTemperature As Double
        Public Property InHumidity As Double
        Public Property OutHumidity As Double
        ''' <summary>
        ''' TianQi has no initial value and stays Nothing until set.
        ''' </summary>
        Public Property TianQi As String
        Public Property WenduYJ As Double
        Public Property ShiduYJ As Double
        Public Property QWenduYJ As Double
        Public Property QShiduYJ As Double
        Public Property MeanTemperat As Double
        Public Property MeanTemperatYJ As Double
    End Class
End Namespace
