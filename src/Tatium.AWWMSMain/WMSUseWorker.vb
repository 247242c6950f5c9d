Namespace Global.Tatium.AWWMSMain
    ''' <summary>Workers used on a warehouse job (table WMSUseWorker, key WorkerID; WKInnerType and WKMainID name the job).</summary>
    Public Class WMSUseWorker
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSUseWorker", "WorkerID")
        End Sub

        Public Property WorkerID As Integer
        Public Property WKInnerType As Integer
        Public Property WKMainID As Integer
        Public Property WorkerType As Integer
        ''' <summary>
        ''' String fields start as "" rather than Nothing, so a new object's text can be read
        ''' without a null check.
        ''' </summary>
        Public Property WorkerNo As String = ""
        Public Property WorkerCount As Decimal
        Public Property WorkerNote As String = ""
        Public Property OrderBillID As Integer
        Public Property RepairCode As String = ""
        ''' <summary>
        ''' Until set, this holds the Date default, midnight on 1 January of year 1.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property UnitPrice As Decimal
        ''' <summary>
        ''' Nothing here derives TotalAmount from UnitPrice or the counts; each value is stored as
        ''' it is set.
        ''' </summary>
        Public Property TotalAmount As Decimal
        Public Property TotalWorkerCount As Decimal
    End Class
End Namespace
