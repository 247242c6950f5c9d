Namespace Global.Tatium.AWWMSMain
    ''' <summary>How a material's weight is totalled (MTMaterial.TolWtType).</summary>
    Public Enum E_TolWtType
        Q = 1
    End Enum
End Namespace
