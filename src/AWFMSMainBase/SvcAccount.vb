Namespace Global.AWFMSMainBase
    ''' <summary>A fee account: one charge of an order to a customer or supplier (table SvcAccount, key
    ''' AccountID). OverFeeAmount is the part already written off against vouchers.</summary>
    Public Class SvcAccount
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table SvcAccount with AccountID as its key field, the two names
        ''' handed to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcAccount", "AccountID")
        End Sub

        ''' <summary>
        ''' AccountID is the key named in the constructor, and it is the value an order fee line
        ''' (SvcOrderFee.AccountID) carries to reach this account.
        ''' </summary>
        Public Property AccountID As Integer
        Public Property FeeTypeNo As String
        Public Property CreditDebitType As Integer
        Public Property CurrencyType As Integer
        Public Property ExchangeRate As Double
        ''' <summary>
        ''' TotalFeeAmount is a Double while OverFeeAmount below is a Decimal, so any arithmetic
        ''' that mixes them, such as the still-open part TotalFeeAmount minus OverFeeAmount, yields
        ''' a Double unless one side is converted first.
        ''' </summary>
        Public Property TotalFeeAmount As Double
        Public Property OverFeeAmount As Decimal
        Public Property OrderBillID As Integer
        Public Property TaxRateType As Integer
        Public Property TaxAmount As Decimal
        Public Property TotalTaxAmount As Decimal
        Public Property HBillID As Integer
        ''' <summary>The invoice the fee is on (SvcInvoice); -1 while it is on none.</summary>
        Public Property InvoID As Integer = -1
        Public Property CarBillID As Integer
        Public Property FeeObjectNo As String
        Public Property AccountType As Integer
        Public Property InnerFeeType As Integer
        Public Property InnerType As Integer
        Public Property AccountCode As String
        Public Property AccountNote As String
        Public Property AccountPayType As Integer
        Public Property AccFeeCategoryType As Integer
        Public Property UnitPrice As Double
        Public Property Unit As Double
        Public Property UnitType As Integer
        Public Property DepartmentNo As String
        Public Property SectionNo As String
        Public Property Costcenter As String
        Public Property CostBranchNo As String
        Public Property ExternalAuthority As Integer
        Public Property TranseferType As Integer
        Public Property SXFeeFlag As Integer
        Public Property CheckFlag As Integer
        Public Property PayFlag As Integer
        Public Property PrintFlag As Integer
        Public Property OverFlag As Integer
        Public Property FinOverFlag As Integer
        Public Property FinCloseFlag As Integer
        Public Property ConfirmFlag As Integer
        Public Property ConfirmDate As Date
        Public Property ConfirmPersonNo As String
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String
        Public Property MgrcostFeeFlag As Integer
        Public Property MgrcostFeeTypeNo As String
        Public Property MgrcostFeeRemark As String
        Public Property MgrcostFeeDepartmentNo As String
        Public Property MgrcostFeeSessionNo As String
        Public Property MgrcostFeeUserNo As String
        Public Property MgrcostFeeCostCenterNo As String
        Public Property MgrcostFeeObjectNo As String
        Public Property FinItemProjectType As Integer

        ''' <summary>
        ''' Backing field of LockFeeDate. A Date field that was never set holds Date.MinValue.
        ''' </summary>
        Private m_dLockFeeDate As Date
        ''' <summary>When the fee was locked; an unlocked fee reads 1900-01-01, as the pages test it.</summary>
        Public Property LockFeeDate As Date
            Get
                ' Only Date.MinValue is mapped, to 1900-01-01, and every other stored value is
                ' returned as it is. A new object therefore reads 1900-01-01 without any
                ' assignment.
                Return If(m_dLockFeeDate = Date.MinValue, #1/1/1900#, m_dLockFeeDate)
            End Get
            Set(ByVal value As Date)
                ' The setter stores the value unchanged, so writing Date.MinValue and writing
                ' 1900-01-01 both read back as 1900-01-01. A reader cannot tell them apart, and
                ' both look unlocked.
                m_dLockFeeDate = value
            End Set
        End Property
    End Class
End Namespace
