Namespace Global.AWSvcMain
    ''' <summary>The module's globals the pages name as AWSvcMain.X.</summary>
    Public Module modSvcMain
        ''' <summary>The service of the current request's session (the page's G_objService).</summary>
        Public ReadOnly Property G_objService As AWSysBase.SysServer
            Get
                Return AWWebSvrCtl.SysPageBase.SessionService(System.Web.HttpContext.Current)
            End Get
        End Property
    End Module
End Namespace
