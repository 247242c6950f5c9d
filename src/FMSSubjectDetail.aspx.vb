Imports AWFinMain, AWFMSMainBase

''' <summary>
''' Builds a ledger-style detail list for one account over a range of months, on postback only. On
''' first load the list is left idle. On postback, the query control's condition text is scanned for
''' the start year and month, end year and month, account item and confirm flag. These values become
''' two filters: one on closing rows (CloseYear, CloseMonth, CloseFinItem) and one on voucher dates,
''' fee type and confirm flag. Both go to FunJournaling.getKMYE, and its table fills CtlListViewMy1.
''' Missing required values produce a browser alert and end the request early.
''' </summary>
Public Class FMSSubjectDetail
    Inherits AWWebSvrCtl.SysPageBase
    Private strCaption As String
    Protected JsonString As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here

        Dim strSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        ' Only a positive index replaces the query control's default, so zero or an unparsable
        ' value leaves it unchanged.
        Dim idx As Integer = CType(G_objService.SB_MyVal(Request.QueryString("QueryIndex")), Integer)
        If idx > 0 Then CtlQuery1.QryIdx = idx

        CtlListViewMy1.DoNewUpdate = 940
        strCaption = _
                "凭证时间[1200/0]," & _
                "科目编号[1700/0]," & _
                "凭证编号[1700/0]," & _
                "摘要[2500/1]," & _
                "汇率[1000/1]," & _
                "币种[1800/1]," & _
                "借方原币金额[1800/1]," & _
                "借方金额[1800/1]," & _
                "贷方原币金额[1800/1]," & _
                "贷方金额[1800/1]," & _
                "方向[1800/1]," & _
                "余额原币金额[1800/1]," & _
                "余额金额[1800/1]," & _
                "对方科目[1800/1]," & _
                "利润中心辅助[1800/1]," & _
                "往来辅助[1800/1]," & _
                "分公司辅助[1800/1]," & _
                "部门辅助[1800/1]," & _
                "人员辅助[1800/1]," & _
                "项目辅助[1800/1]"


        Dim oldyear As String = ""
        Dim oldmonth As String = ""
        Dim newyear As String = ""
        Dim newmonth As String = ""
        Dim CloseFinItem As String = ""
        Dim VconfirmFlag As String = ""

        If Not IsPostBack Then
            ' On the first request no query has been chosen, so the list is stopped rather than
            ' filled.
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strSQL += CtlQuery1.GetQrySQL
                strSQL += " "
                '获取年月
                Dim pos As Integer = strSQL.IndexOf("oldyear")
                ' A name found at index 0 is not read, because the test is greater than zero.
                If pos > 0 Then
                    ' The year is read as four characters starting ten characters after the name
                    ' begins, three past its end. The query text must keep that spacing, or
                    ' FormatYear gets other characters and returns an empty string.
                    pos = pos + 10
                    oldyear = FormatYear(strSQL.Substring(pos, 4))
                End If

                pos = strSQL.IndexOf("oldmonth")
                If pos > 0 Then
                    pos = pos + 11
                    oldmonth = FormatMonth(strSQL.Substring(pos, 2))
                End If
                pos = strSQL.IndexOf("newyear")
                If pos > 0 Then
                    pos = pos + 10
                    newyear = FormatYear(strSQL.Substring(pos, 4))
                End If

                pos = strSQL.IndexOf("newmonth")
                If pos > 0 Then
                    pos = pos + 11
                    newmonth = FormatMonth(strSQL.Substring(pos, 2))
                End If
                pos = strSQL.IndexOf("CloseFinItem")
                If pos > 0 Then
                    pos = pos + 15
                    ' Min and Max clamp the start and length, so a short tail yields fewer than 17
                    ' characters instead of an exception.
                    CloseFinItem = strSQL.Substring(Math.Min(pos, strSQL.Length), Math.Max(0, Math.Min(17, strSQL.Length - pos)))
                End If

                If CloseFinItem = "" Then
                    Page.Response.Write("<script>alert('科目为必选项'); </script>")
                    ' Exit Sub here, and in the other alert branches, also skips setting
                    ' CaptionString at the end of the method.
                    Exit Sub
                End If

                pos = strSQL.IndexOf("FinVoucher.VConfirmFlag")
                If pos > 0 Then
                    pos = pos + 26
                    VconfirmFlag = strSQL.Substring(pos, 1)
                    G_objService.Sys_WriteDebug("VconfimFlag", VconfirmFlag)
                End If
                If oldyear = "" Or oldmonth = "" Or newyear = "" Or newmonth = "" Then
                    Page.Response.Write("<script>alert('期初年月和本期年月为必选项'); </script>")
                    Exit Sub
                End If

            Else
                Page.Response.Write("<script>alert('请选择条件'); </script>")
                Exit Sub
            End If

            Dim Wsql As String = ""
            Dim Mysql As String = ""
            If oldyear <> "" And oldmonth <> "" Then
                Wsql = " and CloseYear='" & oldyear & "' and CloseMonth ='" & oldmonth & "' "
                ' This is the first moment of the start month, for example 2023 and 01 giving
                ' "2023-01-01 00:00:00.000".
                Mysql = oldyear & "-" & oldmonth & "-01 00:00:00.000"
            End If

            Dim CloseSql As String = ""
            Dim VoucherSql As String = ""
            If newyear <> "" And newmonth <> "" Then
                ' The branches pick the last day of the end month, and FormatMonth guarantees a
                ' two-digit month from 01 to 12. For example, 2024 and 02 take the Mod 4 branch
                ' and give "2024-02-29 23:59:59.999".
                If Val(newmonth) = 1 Or Val(newmonth) = 3 Or Val(newmonth) = 5 Or Val(newmonth) = 7 Or Val(newmonth) = 8 Or Val(newmonth) = 10 Or Val(newmonth) = 12 Then
                    CloseSql = newyear & "-" & newmonth & "-31 23:59:59.999"

                ElseIf Val(newmonth) = 4 Or Val(newmonth) = 6 Or Val(newmonth) = 9 Or Val(newmonth) = 11 Then
                    CloseSql = newyear & "-" & newmonth & "-30 23:59:59.999"

                Else
                    If Val(newyear) Mod 4 = 0 Then
                        CloseSql = newyear & "-" & newmonth & "-29 23:59:59.999"
                    Else
                        CloseSql = newyear & "-" & newmonth & "-28 23:59:59.999"
                    End If
                End If
                ' The closing text is converted to a Date and then back to text through
                ' concatenation, so its format follows the current culture.
                VoucherSql = " and finvoucher.voucherdate>='" & Mysql & "' " & _
                                " and finvoucher.voucherdate<='" & CType(CloseSql, Date) & "' "
            End If
            ' This is true unless the item text begins with "Like". The text between the first
            ' pair of single quotes is then kept with a leading wildcard, for example "= '1001' "
            ' becoming "'%1001'". A text with no quote makes Split's index 1 throw.
            If CloseFinItem.IndexOf("Like") <> 0 Then
                CloseFinItem = "'%" & CloseFinItem.Split("'")(1) & "'"
            End If
            If CloseFinItem <> "" Then
                Wsql = Wsql & " and CloseFinItem  like " & CloseFinItem
                VoucherSql = VoucherSql & " and FinFeeTypeNo  like  " & CloseFinItem
            End If
            If VconfirmFlag <> "" Then
                ' Val turns the captured character into a number, for example "1" giving 1.
                VoucherSql = VoucherSql & " and finvoucher.VConfirmFlag='" & Val(VconfirmFlag) & "'"
            End If
            Dim objJournaling As New Fennoza.AWFinMain.FunJournaling
            objJournaling.SetService(G_objService)
            Dim dt As DataTable
            dt = objJournaling.getKMYE(Wsql, VoucherSql)
            ' An empty result stops the list instead of binding zero rows.
            If dt.Rows.Count > 0 Then
                CtlListViewMy1.SetData(dt, True)
            Else
                CtlListViewMy1.Running = False
            End If

        End If
        CtlListViewMy1.CaptionString = strCaption

    End Sub

    Private Shared Function FormatYear(ByVal value As String) As String
        ' Only exactly four digits pass, so "2023" is kept and "23'x" becomes an empty string.
        If System.Text.RegularExpressions.Regex.IsMatch(value, "^[0-9]{4}$") Then Return value
        Return ""
    End Function

    Private Shared Function FormatMonth(ByVal value As String) As String
        Dim m As Double = Val(value)
        ' Val reads the leading number, so "3'" gives 3 and returns "03". Values outside 1 to 12,
        ' or fractional ones, return an empty string.
        If m >= 1 AndAlso m <= 12 AndAlso m = Math.Floor(m) Then Return CInt(m).ToString("00")
        Return ""
    End Function

End Class
