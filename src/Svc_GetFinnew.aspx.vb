' Stores the FinID request value in session state under a key made of StrAccID and the voucherID,
' so voucherID 15 gives StrAccID15, where later requests for that voucher can read it.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing.Color
Public Class SvcGetFinnew
    Inherits AWWebSvrCtl.SysPageBase


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim lvoucherID As Integer
        Dim StrAccID As String
        Dim strsessionName As String

        lvoucherID = Request("voucherID")
        StrAccID = Request("FinID")

        strsessionName = "StrAccID" & CStr(lvoucherID) & ""

        Session(strsessionName) = StrAccID

    End Sub

End Class
