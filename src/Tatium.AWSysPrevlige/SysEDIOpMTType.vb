Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>An EDI operation type: the method and the partner address its data is sent to.</summary>
    Public Class SysEDIOpMTType
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysEDIOpMTType and key column EDIOpMTTypeID to SysBusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysEDIOpMTType", "EDIOpMTTypeID")
        End Sub

        Public Property EDIOpMTTypeID As Integer
        Public Property EDIOpTypeIdx As Integer
        ''' <summary>
        ''' Every string property here starts as an empty string, so a new type holds no Nothing in
        ''' them unless Nothing is assigned.
        ''' </summary>
        Public Property EDIOpTypeName As String = ""
        Public Property EDIOpMethod As String = ""
        Public Property MTInOutType As Integer
        Public Property MTSendURL As String = ""
        Public Property MTSendParaOther As String = ""
        Public Property MTSendParaData As String = ""
        Public Property ValidFlag As Integer
        ''' <summary>
        ''' MakingDate has no initialiser, so a new object carries the default Date value until it
        ''' is set.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property MTEDIUid As String = ""
        Public Property MTEDIPwd As String = ""
        Public Property MTEDINote As String = ""
    End Class
End Namespace
