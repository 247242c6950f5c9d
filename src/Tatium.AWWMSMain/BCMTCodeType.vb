Namespace Global.Tatium.AWWMSMain
    ''' <summary>A bar-code rule (table BCMTCodeType, key CodeTypeID): how a code of a type begins, how long it is and what it belongs to.</summary>
    Public Class BCMTCodeType
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("BCMTCodeType", "CodeTypeID")
        End Sub

        Public Property CodeTypeID As Integer
        Public Property RemberCode As String
        Public Property ValidFlag As Integer
        Public Property CodeNameC As String
        Public Property CodeNameE As String
        Public Property CodeVersion As String
        Public Property CodeIndex As String
        Public Property CodeCount As Integer
        Public Property CodeBegin As String
        Public Property CodeDescribe As String
        Public Property CodeNote As String
        Public Property CodeValue As String
        Public Property CodeType As Integer
        Public Property BelongIdx As String
        Public Property BelongVal As String
    End Class
End Namespace
