Namespace Global.AWSvcMain
    ''' <summary>A step of a freight order's process (table SvcOrderProcess, key OrderProcessID): who does it, when it began and ended, and the customer's score of the service.</summary>
    Public Class SvcOrderProcess
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base constructor ties the class to table SvcOrderProcess with OrderProcessID as key
        ''' field and sets the status to new, so the first SaveToDB inserts a row.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcOrderProcess", "OrderProcessID")
        End Sub

        ''' <summary>
        ''' An OrderProcessID of 0 counts as an empty key, so the insert leaves the column out and
        ''' the key the database returns is copied back into this property.
        ''' </summary>
        Public Property OrderProcessID As Integer
        Public Property OrderBillID As Integer
        ''' <summary>
        ''' The text properties here have no initial value and start as Nothing; a save sends
        ''' Nothing for a text column as "", and a load turns NULL into "".
        ''' </summary>
        Public Property DriverPersonNo As String
        Public Property BillStatus As Integer
        ''' <summary>
        ''' A date left at Date.MinValue is written as NULL, and NULL reads back as Date.MinValue.
        ''' </summary>
        Public Property BeginDate As Date
        Public Property OverDate As Date
        Public Property OverFlag As Integer
        Public Property OverPersonNo As String
        Public Property OverNote As String
        Public Property BeginPersonNo As String
        Public Property ArriveDate As Date
        Public Property ArriveNote As String
        Public Property ScheduleNote As String
        Public Property WorkCode As String
        Public Property SubWorkCode As String
        Public Property ProcessNote As String
        Public Property PrcNote As String
        Public Property PrcContact As String
        Public Property PrcTel As String
        Public Property PrcAddr As String
        Public Property SvcAttitudeFlag As Integer
        Public Property SvcQualityFlag As Integer
        Public Property SvcScoreFlag As Integer
        Public Property SvcScoreDate As Date
        Public Property SvcScorePersonNo As String
    End Class
End Namespace
