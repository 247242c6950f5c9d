Namespace Global.Tatium.AWWMSMain
    ''' <summary>Tab sets of the record pages (CtlTabExt.FormPageIndex, SysFormPage).</summary>
    Public Enum E_Modulus
        PageC3002 = 3002
    End Enum
End Namespace
