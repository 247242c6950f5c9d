Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>
    ''' A flow-number rule (table SysFlowNo): heads, date part and counter that make a document
    ''' number, numbered by FlowNoIndex. A new rule's parts are all unused (-1), as the table's defaults.
    ''' </summary>
    Public Class SysFlowNo
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysFlowNo", "FlowNoIndex")
        End Sub

        Public Property FlowNoIndex As Integer
        Public Property Description As String
        Public Property ConstHead1 As String
        Public Property ConstHead2 As String
        Public Property ConstHead3 As String
        Public Property FlowNoLength As String
        Public Property IntervalType As Integer
        Public Property SetDate As Date
        Public Property DateFormatType As Integer
        Public Property LatestDate As Date
        Public Property CurrentCount As Integer
        Public Property StepCount As Integer
        Public Property BackFlag As Integer
        Public Property ValidFlag As Integer
        Public Property FlowIndex1 As Integer = -1
        Public Property FlowIndex2 As Integer = -1
        Public Property FlowIndex3 As Integer = -1
        Public Property FlowIndex4 As Integer = -1
        Public Property FlowIndex5 As Integer = -1
        Public Property FlowIndex6 As Integer = -1
        Public Property FlowIndex7 As Integer = -1
        Public Property FlowIndex8 As Integer = -1
        Public Property FlowIndex9 As Integer = -1
        Public Property FlowIndex10 As Integer = -1
    End Class
End Namespace
