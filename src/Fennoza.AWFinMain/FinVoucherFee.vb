Namespace Global.Fennoza.AWFinMain
    ''' <summary>A line of a voucher (table FinVoucherFee, key VoucherFeeID, voucher VoucherID): an amount posted
    ''' to a finance subject (FinFeeTypeNo, table MTFinItem) on the debit or credit side, with the subject's
    ''' helper accounts (department, section, person, cost center, party, project); AccountID names the fee
    ''' account it writes off, if any.</summary>
    Public Class FinVoucherFee
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("FinVoucherFee", "VoucherFeeID")
        End Sub

        Public Property VoucherFeeID As Integer
        Public Property VoucherID As Integer
        Public Property AccountID As Integer
        Public Property VouFromType As Integer
        Public Property FinFeeTypeNo As String
        Public Property FeeTypeName As String
        Public Property CreditDebitType As Integer
        Public Property CurrencyType As Integer
        Public Property FeeAmount As Decimal
        Public Property VouExchRate As Decimal
        Public Property VouFeeAmount As Decimal
        Public Property VouDebitFee As Decimal
        Public Property VouCreditFee As Decimal
        Public Property FeeNote As String
        Public Property VouDepartmentNo As String
        Public Property VouSessionNo As String
        Public Property VouUserNo As String
        Public Property VouCostCenterNo As String
        Public Property VouObjectNo As String
        Public Property FinItemProjectType As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String

        ''' <summary>
        ''' Whether subject strFinItemNo takes a posting with these helper accounts: it must be a valid subject
        ''' with no subject below it, and each helper its flags ask for (MTFinItem.FinItemDepartmentFlag,
        ''' ...SessionFlag, ...UserFlag, ...CostCenterFlag, ...ObjectFlag, ...ProjectFlag) must be given.
        ''' strMsg tells what is missing.
        ''' </summary>
        Public Shared Function ChangeLoad(ByVal oService As AWSysBase.SysServer, ByVal strFinItemNo As String, ByVal strDepartmentNo As String, ByVal strSessionNo As String, ByVal strUserNo As String, ByVal strCostCenterNo As String, ByVal strObjectNo As String, ByVal lProjectType As Integer, ByRef strMsg As String) As Boolean
            strMsg = ""
            Dim dt As DataTable = oService.DB_CmdTable("select coalesce(FinItemDepartmentFlag, 0), coalesce(FinItemSessionFlag, 0), coalesce(FinItemUserFlag, 0), coalesce(FinItemCostCenterFlag, 0), coalesce(FinItemObjectFlag, 0), coalesce(FinItemProjectFlag, 0), Fun_FMSFinItem(FinItemNo) from MTFinItem where FinItemNo = ? and coalesce(ValidFlag, 1) = 1", strFinItemNo & "")
            If dt.Rows.Count = 0 Then
                strMsg = "科目" & strFinItemNo & "不存在或已停用！"
                Return False
            End If
            Dim r As DataRow = dt.Rows(0)
            If CInt(r(6)) <> 1 Then strMsg = "科目" & strFinItemNo & "不是末级科目！" : Return False
            Dim aNeed() As String = {"部门", "科室", "人员", "利润中心", "往来单位", "项目"}
            Dim aGiven() As Boolean = {Trim(strDepartmentNo & "") <> "", Trim(strSessionNo & "") <> "", Trim(strUserNo & "") <> "",
                                       Trim(strCostCenterNo & "") <> "", Trim(strObjectNo & "") <> "", lProjectType > 0}
            For i As Integer = 0 To aNeed.Length - 1
                If CInt(r(i)) = 1 AndAlso Not aGiven(i) Then strMsg &= "科目" & strFinItemNo & "需要辅助核算：" & aNeed(i) & "！"
            Next
            Return strMsg = ""
        End Function
    End Class
End Namespace
