Namespace Global.Fennoza.SysInterface
    ''' <summary>Numbers of the captions and input checks of the truck pre-issue page (WMSOutPreMainConRec).</summary>
    Public Class BaseSvrConst
        Public Const sysWMSTruckOutPreBasic_DOptButton_btnSave As Integer = 7004008
        Public Const sysWMSTruckOutPreBasic_DOptButton_btnSaveTitle As Integer = 7004009
        Public Const sysWMSTruckOutPreBasic_Chk As Integer = 45111
    End Class
End Namespace
