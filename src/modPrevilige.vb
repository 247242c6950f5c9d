''' <summary>Rights helpers the pages call as modPrevilige.X.</summary>
Public Module modPrevilige
    ''' <summary>The button flags of lButtons without those of lExcept.</summary>
    Public Function PrvButtonExcept(ByVal lButtons As Integer, ByVal lExcept As Integer) As Integer
        Return lButtons And Not lExcept
    End Function
End Module
