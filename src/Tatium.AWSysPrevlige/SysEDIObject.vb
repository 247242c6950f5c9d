Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>An EDI import object: which customer's file, of which type, read from which row.</summary>
    Public Class SysEDIObject
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysEDIObject", "EDIObjectID")
        End Sub

        Public Property EDIObjectID As Integer
        Public Property EDIRuleIdx As Integer
        Public Property EDIDesc As String = ""
        Public Property EDIType As Integer
        Public Property ObjectNo As String = ""
        ' Text as the form gives it (an empty box is 0 in the number column).
        Public Property RowStart As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property ExcelType As Integer
        Public Property ValidFlag As Integer
    End Class
End Namespace
