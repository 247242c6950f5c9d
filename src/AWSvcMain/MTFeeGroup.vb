Namespace Global.AWSvcMain
    ''' <summary>
    ''' A fee group (table MTFeeGroup, key FeeGroupNo): a price list of one customer or agent, whose
    ''' fee rules are the TsInputFee rows of the same FeeGroupNo.
    ''' </summary>
    Public Class MTFeeGroup
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTFeeGroup", "FeeGroupNo")
        End Sub

        Public Property FeeGroupNo As String
        Public Property FeeGroupNameC As String
        Public Property FeeGroupNameE As String
        Public Property StandarCode As String
        Public Property RemberCode As String
        Public Property ValidFlag As Integer
        Public Property FeeGroupType As Integer
        Public Property InnerType As Integer
        Public Property ContractCode As String
        Public Property CustomerNo As String
        Public Property AgentNo As String
        Public Property LinerNo As String
        Public Property ClassNo As String
        Public Property CreditDebitType As Integer
        Public Property CurrencyType As Integer
        Public Property FeeGroupObjType As Integer
        Public Property DeliveryPortNo As String
        Public Property SectionNo As String
        Public Property DepartmentNo As String
        Public Property SubLevel As Integer
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property BeginDate As Date
        Public Property OverDate As Date
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property Note As String

        ''' <summary>Saves the group; a new one without a number takes the next free one (as the fee group pages number them).</summary>
        Public Overrides Function SaveToDB() As Boolean
            If ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew AndAlso Trim(FeeGroupNo & "") = "" Then
                FeeGroupNo = m_objService.SB_GetNextIndex("MTFeeGroup", "FeeGroupNo", "", "000001")
            End If
            Return MyBase.SaveToDB()
        End Function

        ''' <summary>Reads the fee group whose number is strFeeGroupNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strFeeGroupNo As String) As Boolean
            Return LoadFromDBKey(strFeeGroupNo)
        End Function
    End Class
End Namespace
