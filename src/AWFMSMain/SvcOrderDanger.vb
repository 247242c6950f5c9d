Namespace Global.AWFMSMain
    ''' <summary>A dangerous-goods line of a house bill (table SvcOrderDanger, key OrderDangerID).</summary>
    Public Class SvcOrderDanger
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderDanger", "OrderDangerID")
        End Sub

        ''' <summary>
        ''' HBillID is a plain Integer, so one house bill can have several danger lines. Every
        ''' String here starts as Nothing, since none has an initializer.
        ''' </summary>
        Public Property OrderDangerID As Integer
        Public Property HBillID As Integer
        Public Property UNCode As String
        Public Property IMDGCode As String
        Public Property ClassCode As String
        Public Property Package As String
        Public Property FlashPoint As String
        Public Property EMS As String
        Public Property DeclareCode As String
        Public Property ProperShpName As String
        Public Property ProperShpNameC As String
        Public Property DangerNote As String
        ''' <summary>
        ''' MarinePollute is an Integer code, 0 when unset.
        ''' </summary>
        Public Property MarinePollute As Integer
    End Class
End Namespace
