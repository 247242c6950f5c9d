Namespace Global.AWSvcMain
    ''' <summary>A section (team) of a department (table MTSection, key SectionNo).</summary>
    Public Class MTSection
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table MTSection, key column SectionNo, read by the string LoadFromDB overload below.
            MyBase.New("MTSection", "SectionNo")
        End Sub

        ''' <summary>
        ''' String properties have no initial value, so they are Nothing, not "", until set or
        ''' loaded.
        ''' </summary>
        Public Property SectionNo As String
        Public Property SectionNameC As String
        Public Property SectionNameE As String
        Public Property RemberCode As String
        Public Property StandarCode As String
        ''' <summary>
        ''' FatherNo is a plain string here; nothing in this class checks it against SectionNo or
        ''' any other section.
        ''' </summary>
        Public Property FatherNo As String
        Public Property DepartmentNo As String
        Public Property ClassNo As String
        Public Property Note As String
        Public Property ValidFlag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date

        ''' <summary>Reads the section whose number is strSectionNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strSectionNo As String) As Boolean
            ' Passes strSectionNo unchanged to LoadFromDBKey and returns its Boolean.
            Return LoadFromDBKey(strSectionNo)
        End Function
    End Class
End Namespace
