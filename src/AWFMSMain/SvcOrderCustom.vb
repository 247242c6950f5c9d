Namespace Global.AWFMSMain
    ''' <summary>The customs part of a house bill (table SvcOrderCustom, key OrderCustomID): declaration, inspection,
    ''' clearance and release, each with who did it and when.</summary>
    Public Class SvcOrderCustom
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Hands the base class the table SvcOrderCustom and key column OrderCustomID, so the
        ''' LoadFromDB and SaveToDB calls on this object read and write rows of that table.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcOrderCustom", "OrderCustomID")
        End Sub

        Public Property OrderCustomID As Integer
        ''' <summary>
        ''' CustomDestType, CustomType and CustomResultType are plain Integer codes, so an unset one
        ''' reads as 0.
        ''' </summary>
        Public Property CustomDestType As Integer
        Public Property CustomType As Integer
        Public Property CustomResultType As Integer
        ''' <summary>
        ''' ReleaseCode and every other String down to CustomRequire has no initializer, so each is
        ''' Nothing, not an empty string, until set.
        ''' </summary>
        Public Property ReleaseCode As String
        Public Property CustomAgentNo As String
        Public Property CheckAgentNo As String
        Public Property CustomDocCode As String
        Public Property CheckDocCode As String
        Public Property CustomStaffNo As String
        Public Property CheckStaffNo As String
        Public Property CustomDeClearPerNo As String
        ''' <summary>
        ''' From here to CustomRatePayDate, person numbers and dates come in pairs. A Date never set
        ''' holds Date.MinValue, so "not done yet" shows as that value rather than as Nothing.
        ''' </summary>
        Public Property CustomDeClearDate As Date
        Public Property QuaClearPerNo As String
        Public Property QuaClearDate As Date
        Public Property CustomsInsPerNo As String
        Public Property CustomsInsDate As Date
        Public Property QuaCheckPerNo As String
        Public Property QuaCheckDate As Date
        Public Property QuaRelPerNo As String
        Public Property QuaRelDate As Date
        Public Property CustomClearPerNo As String
        Public Property CustomClearDate As Date
        Public Property OrdersPersonNo As String
        Public Property OrdersDate As Date
        Public Property ChaOrdersPerNo As String
        Public Property ChaOrdersDate As Date
        Public Property DelOrderPerNo As String
        Public Property DelOrderDate As Date
        Public Property CustomRatePersonNo As String
        Public Property CustomRateDate As Date
        Public Property CustomRatePayPersonNo As String
        Public Property CustomRatePayDate As Date
        Public Property InspectionNote As String
        Public Property ElectronRelNews As String
        Public Property CustomRequire As String

        ''' <summary>
        ''' The flags are Integer, so each reads as 0 until set.
        ''' </summary>
        Public Property CustomRateFlag As Integer
        Public Property CustomRatePayFlag As Integer
        Public Property CusChkFlag As Integer
        ''' <summary>
        ''' Unlike the strings above, DocGetContactor starts as an empty string.
        ''' </summary>
        Public Property DocGetContactor As String = ""
        Public Property OverPortDate As Date
    End Class
End Namespace
