' Web page built on SysPageBase whose load handler only sets m_lInputChkIdx to a fixed number.
Option Strict Off
Option Explicit On

Partial Public Class WMSOutPreMainB2CRec
	Inherits AWWebSvrCtl.SysPageBase
	
	
	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)  Handles Me.Load
        m_lInputChkIdx = 45120

    End Sub
	
End Class
