' Reads the account, check note, check note detail and invoice ids from the request. Each is
' trimmed by the shared service. It then builds strAccInfo, an HTML fragment with the account's
' fee type name and total fee amount, or a red notice when no account id was given.
Imports AWWebSvrCtl
Imports AWSysBase
Imports AWSvcMain
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Math
Public Class FMSChkAccount_Split
    Inherits SysPageBase
    Protected accId As String = String.Empty
    Protected checkNoteId As String = String.Empty
    Protected checkNoteDtlId As String = String.Empty
    Protected invId As String = String.Empty
    Protected strAccInfo As String = ""

    Protected oSvcAccount As New Fennoza.AWFinMain.FinFee
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        accId = G_objService.SB_MyTrim(Me.Request("AccID"))
        checkNoteId = G_objService.SB_MyTrim(Me.Request("ChkID"))
        checkNoteDtlId = G_objService.SB_MyTrim(Me.Request("ChkDtlID"))
        invId = G_objService.SB_MyTrim(Me.Request("InvId"))
        oSvcAccount.SetService(Me.G_objService)

        ' Only the account id decides the branch; the other three ids are just kept in fields.
        If String.Empty.Equals(accId) = False Then
            oSvcAccount.LoadFromDB(accId)

            Dim MTFeeType As New AWSvcMain.MTFeeType
            MTFeeType.SetService(Me.G_objService)
            MTFeeType.LoadFromDB(oSvcAccount.Obj_Acc.FeeTypeNo)
            ' The total uses the 0.## format, so 12.50 renders as 12.5 and 12.00 as 12.
            strAccInfo = String.Format("<b>{0}: {1:0.##}</b>", MTFeeType.FeeTypeNameC, oSvcAccount.Obj_Acc.TotalFeeAmount)
        Else
            strAccInfo = "<b style='color:red;'>未选择费用<b>"
        End If

    End Sub
End Class
