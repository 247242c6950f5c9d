Namespace Global.AWWebSvrCtl
    ''' <summary>The record actions a list offers (CtlListView/CtlListViewMy.DoNewUpdate flags).</summary>
    Public Class clsSvrDataPage
        Public Const RecActNew As Integer = 1
        Public Const RecActShowUpdate As Integer = 2
    End Class
End Namespace
