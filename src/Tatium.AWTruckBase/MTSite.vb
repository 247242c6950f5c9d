Namespace Global.Tatium.AWTruckBase
    ''' <summary>A transport site (table MTSite, key SiteNo).</summary>
    Public Class MTSite
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes the table name and SiteNo, the string key column, to the base object.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTSite", "SiteNo")
        End Sub

        Public Property SiteNo As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property SiteNameC As String = ""
        Public Property SiteType As Integer
        Public Property WareHouseNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property SiteProvinceNo As String = ""
        Public Property SiteCityNo As String = ""
        Public Property SiteAreaNo As String = ""
        Public Property SiteAddr As String = ""
        Public Property StandarCode As String = ""
        ''' <summary>
        ''' MakingDate has no initializer, so a new site holds Date's default value until it is set
        ''' or read.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property Note As String = ""

        ''' <summary>Reads the site whose number is strSiteNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strSiteNo As String) As Boolean
            ' This overload takes a site number and hands it straight to LoadFromDBKey; the
            ' Boolean it returns is that call's result.
            Return LoadFromDBKey(strSiteNo)
        End Function
    End Class
End Namespace
