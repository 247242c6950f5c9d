Namespace Global.AWSvcMain
    ''' <summary>An entry of the IMDG code, the dangerous goods list of sea transport (table TsIMDG, key UnIndex).</summary>
    Public Class TsIMDG
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base constructor ties the class to table TsIMDG with the text key UnIndex. Rows are
        ''' read through the string overload of LoadFromDB below; the base's Long overload would
        ''' pass the key as a number, which ColumnPara turns into text only because the key column
        ''' is text.
        ''' </summary>
        Public Sub New()
            MyBase.New("TsIMDG", "UnIndex")
        End Sub

        ''' <summary>
        ''' Because the key is a String, a blank UnIndex counts as an empty key. A new entry is then
        ''' inserted without the column and takes whatever the database returns for it.
        ''' </summary>
        Public Property UnIndex As String
        Public Property UnNo As String
        Public Property ProperShpName As String
        Public Property PackingGrp As String
        Public Property classOrDiv As String
        Public Property SubsidiaryRisk As String
        ''' <summary>
        ''' ClearLvQrt is the only integer column; a loaded value is rounded by Math.Round after
        ''' conversion through SB_MyVal.
        ''' </summary>
        Public Property ClearLvQrt As Integer
        Public Property SourcesOfHeat As String
        Public Property FoodStuffs As String
        Public Property ExtendStowage As String
        Public Property ExtendClsOrDiv As String
        Public Property ExtendSegregate As String
        Public Property FlashPoint As String
        Public Property MarinePollute As String
        Public Property SpecialProvate As String
        Public Property LimitedQuantity As String
        Public Property PackingInstruct As String
        Public Property PackingProvide As String
        Public Property IbcInstruct As String
        Public Property Ibc_Provide As String
        Public Property TankInstructImo As String
        Public Property TankInstructUn As String
        Public Property TankInstructProvate As String
        Public Property EMS As String
        Public Property MFAG As String
        Public Property StowageAndSegregate As String
        Public Property StowageAndObservate As String
        Public Property RestrictionPport As String
        Public Property RestrictionOperator As String
        Public Property RestrictionVessel As String
        Public Property OtherrulePsa As String
        Public Property OtherruleLpk As String
        Public Property OtherruleCfr49 As String
        Public Property OtherruleSrilanka As String
        Public Property OtherruleRemark As String
        Public Property IMDGCode As String

        ''' <summary>Reads the row whose UnIndex is strKey.</summary>
        Public Overloads Function LoadFromDB(ByVal strKey As String) As Boolean
            ' The key is converted to the column's type and sent as a parameter. When no row
            ' matches, the result is False, ErrorMessage names the table and key, and no property
            ' is changed.
            Return LoadFromDBKey(strKey)
        End Function
    End Class
End Namespace
