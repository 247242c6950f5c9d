Namespace Global.Tatium.AWWMSMain
    ''' <summary>Right indexes of the forms that have no list (PageChkPrvForm / PageChkPrvObject).</summary>
    Public Enum E_GLNoneFormTypeIndex
        WMSMTPackage = 9600
    End Enum
End Namespace
