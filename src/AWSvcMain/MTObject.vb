Namespace Global.AWSvcMain
    ''' <summary>A business partner: customer, supplier, carrier, warehouse ... (table MTObject, key ObjectNo).</summary>
    Public Class MTObject
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTObject with ObjectNo as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTObject", "ObjectNo")
        End Sub

        ''' <summary>
        ''' ObjectNo is the key that other tables carry, such as MTContact.ObjectNo and
        ''' MTMaterialMapping.ObjectNo.
        ''' </summary>
        Public Property ObjectNo As String
        ''' <summary>
        ''' FatherNo is another object's number.
        ''' </summary>
        Public Property FatherNo As String
        Public Property RemberCode As String
        Public Property ObjectNameC As String
        Public Property ObjectNameE As String
        Public Property ValidFlag As Integer
        Public Property ObjTypeIdx As Integer
        Public Property MTAppType As Integer
        Public Property ObjInnerType As Integer
        Public Property ObjAreaNo As String
        Public Property ProfitCenterNo As String
        Public Property DepartmentNo As String
        Public Property SectionNo As String
        Public Property SalesNo As String
        Public Property AgentNo As String
        Public Property DistributeNo As String
        Public Property AffiliatedNo As String
        Public Property DefLocationNo As String
        ''' <summary>
        ''' The String properties have no initializer, so they read Nothing until set or loaded, and
        ''' callers append "" before trimming or measuring them.
        ''' </summary>
        Public Property Address As String
        Public Property ZipCode As String
        Public Property City As String
        Public Property CoutryNo As String
        Public Property WebSite As String
        Public Property LinkMan1 As String
        Public Property Tel1 As String
        Public Property Fax1 As String
        Public Property EMail1 As String
        Public Property LinkMan2 As String
        Public Property Tel2 As String
        Public Property Fax2 As String
        Public Property EMail2 As String
        Public Property LinkMan3 As String
        Public Property Tel3 As String
        Public Property Fax3 As String
        Public Property EMail3 As String
        Public Property CustomCode As String
        Public Property TaxCode As String
        Public Property ObjectNote As String
        Public Property CompanyNote As String
        Public Property USDBankName As String
        Public Property USDBankCode As String
        Public Property RMBBankName As String
        Public Property RMBBankCode As String
        Public Property SubtractName As String
        Public Property StandarCode As String
        Public Property FinCode As String
        ''' <summary>
        ''' FreeStockDays and DebitCount are Double here, while SvcOrderCustomer.DebitCount is
        ''' Decimal, so copying one into the other needs a conversion.
        ''' </summary>
        Public Property FreeStockDays As Double
        Public Property DebitCount As Double
        Public Property ClassType As Integer
        Public Property FeeSeperate As String
        Public Property AccPayType As Integer
        Public Property AccPayMonType As Integer
        Public Property AccCutDay As Integer
        Public Property AccPayDay As Integer
        Public Property PayObjType As Integer
        Public Property OutPutType As Integer
        Public Property BLIssueType As Integer
        Public Property BLOriCount As Integer
        Public Property BLCopyCount As Integer
        Public Property GiftType As Integer
        ''' <summary>
        ''' SalesRate and Sales1Rate are Double values kept as they are given. Nothing in this class
        ''' computes them.
        ''' </summary>
        Public Property SalesRate As Double
        Public Property Sales1Rate As Double
        Public Property LicenseCode As String
        Public Property OrgCode As String
        Public Property CheckCode As String
        Public Property ContractCode As String
        ''' <summary>
        ''' The contract dates are Date properties that read Date.MinValue until set. Unlike
        ''' SvcAccount.LockFeeDate, they are not mapped to any other value.
        ''' </summary>
        Public Property ContractDate As Date
        Public Property ContractBeginDate As Date
        Public Property MTMKPersonNo As String
        Public Property MTMKDate As Date
        Public Property MTLastPersonNo As String
        Public Property MTLastDate As Date
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property VATNote As Integer
        Public Property WHType As Integer
        Public Property ObjPort As Integer
        Public Property MonitorType As Integer
        Public Property CustomsTen As String
        Public Property QuarantineTen As String
        Public Property TradeNations As String
        Public Property AEOCode As String
        Public Property LSCustomerCode As String
        Public Property LSCustomerName As String
        Public Property CustomerToken As String
        Public Property ReservoirArea As String
        ''' <summary>
        ''' MaxStock is a Double held beside the Integer MaxStockStatus, and this class does not
        ''' check one against the other.
        ''' </summary>
        Public Property MaxStock As Double
        Public Property MaxStockStatus As Integer

        ''' <summary>Reads the object whose number is strObjectNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strObjectNo As String) As Boolean
            ' Overloads adds this String-key form beside the base class's LoadFromDB. It returns
            ' the result of LoadFromDBKey for the given number.
            Return LoadFromDBKey(strObjectNo)
        End Function
    End Class
End Namespace
