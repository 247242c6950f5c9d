Namespace Global.AWSvcMain
    ''' <summary>Constants of the order records: the object types of the privilege checks (PageChkPrvObject).</summary>
    Public Class SvcConst
        Public Enum ObjectType
            SvcOrderBill = 1000002
        End Enum
    End Class
End Namespace
