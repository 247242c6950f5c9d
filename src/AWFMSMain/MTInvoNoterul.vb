Namespace Global.AWFMSMain
    ''' <summary>An invoice note rule of a customer (table MTInvoNoterul, key InvoNoterulID).</summary>
    Public Class MTInvoNoterul
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table MTInvoNoterul with the integer key InvoNoterulID.
            MyBase.New("MTInvoNoterul", "InvoNoterulID")
        End Sub

        Public Property InvoNoterulID As Integer
        ''' <summary>
        ''' A text number kept alongside the integer row key.
        ''' </summary>
        Public Property InvoNoterulNo As String
        Public Property RulName As String
        ''' <summary>
        ''' The customer the rule belongs to, as the class summary says.
        ''' </summary>
        Public Property ObjectNo As String
        Public Property RulMark As String
        Public Property PrintFeeNameType As Integer
        Public Property InvoType As Integer
        Public Property CurrencyType As Integer
        Public Property MakingPersonNo As String
        Public Property Makingdate As Date
    End Class
End Namespace
