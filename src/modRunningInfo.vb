' Ends the caller's web session by abandoning its session state.
Imports AWSysBase

Module modRunningInfo
    Public Sub LogOut(ByRef oSession As System.Web.SessionState.HttpSessionState)
        oSession.Abandon()
    End Sub

End Module
