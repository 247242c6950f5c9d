' Produces an account balance report on postback, covering an opening month through a current
' month. Page_Load joins the AttSQL query text with the CtlQuery1 conditions and cuts year, month,
' item and confirmation values out of that text at fixed offsets. It checks those values with
' IsNumericToken and builds two SQL condition fragments from them. getYE turns the fragments into
' a table, which gets a total row and is bound to CtlListViewMy1.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Public Class FMSBalanceSheet
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Twelve comma-separated caption entries, one per result column; assigned to CaptionString at
    ''' the end of Page_Load.
    ''' </summary>
    Dim strCaption As String
    Protected JsonString As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strAttSQL As String

        strAttSQL = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim intQueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        If intQueryIndex > 0 Then
            CtlQuery1.QryIdx = intQueryIndex
        End If
        CtlListViewMy1.DoNewUpdate = AWWebSvrCtl.SQLBuild.EnuSQLDefaultSecurityLevel.User_UserGroup

        strCaption = "科目编码[1000/0],科目名称[1000/0],方向[1000/1],币值[1000/1],期初外币[1800/1],期初金额[1800/1],本期借方发成外币[1800/1],本期借方发成金额[1800/1],本期贷方发成外币[1800/1],本期贷方发成金额[1800/1],期末外币[1800/1],期末金额[1800/1]"

        Dim oldyear, oldmonth, newyear, newmonth, FinItem, confirmflag As String
        oldyear = ""
        oldmonth = ""
        newyear = ""
        newmonth = ""
        FinItem = ""
        confirmflag = ""

        ' The first request leaves the list idle, and data is loaded only on postback.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strAttSQL = strAttSQL & CtlQuery1.GetQrySQL
                ' The trailing space keeps the fixed-length Substring calls in range when a key
                ' ends the text: a one-digit month there still yields "3 ", which Trim reduces to
                ' "3".
                strAttSQL = strAttSQL & " "

                ' Each value is read at a fixed offset past the first match of its key, skipping
                ' the name plus three characters: 7 plus 3 gives 10 here, then four characters are
                ' taken.
                Dim oldyearindex As Integer = strAttSQL.IndexOf("oldyear")
                If oldyearindex > 0 Then
                    oldyearindex = oldyearindex + 10
                    oldyear = strAttSQL.Substring(oldyearindex, 4)
                End If
                Dim oldmonthindex As Integer = strAttSQL.IndexOf("oldmonth")
                If oldmonthindex > 0 Then
                    oldmonthindex = oldmonthindex + 11
                    oldmonth = strAttSQL.Substring(oldmonthindex, 2).Trim()
                    ' Pads a single-digit month: "3" becomes "03", while "07" and "12" are kept.
                    If Val(oldmonth) < 10 AndAlso Not oldmonth.StartsWith("0") Then
                        oldmonth = "0" & oldmonth
                    End If
                End If
                Dim newyearneex As Integer = strAttSQL.IndexOf("newyear")
                If newyearneex > 0 Then
                    newyearneex = newyearneex + 10
                    newyear = strAttSQL.Substring(newyearneex, 4)
                End If
                Dim newmonthindex As Integer = strAttSQL.IndexOf("newmonth")
                If newmonthindex > 0 Then
                    newmonthindex = newmonthindex + 11
                    newmonth = strAttSQL.Substring(newmonthindex, 2).Trim()
                    If Val(newmonth) < 10 AndAlso Not newmonth.StartsWith("0") Then
                        newmonth = "0" & newmonth
                    End If
                End If

                ' 12 letters plus 3 gives 15; a six-character value such as '1001' with its quotes
                ' still passes IsNumericToken.
                Dim FinItemindex As Integer = strAttSQL.IndexOf("CloseFinItem")
                If FinItemindex > 0 Then
                    FinItemindex = FinItemindex + 15
                    FinItem = strAttSQL.Substring(FinItemindex, 6)
                End If

                Dim confirmflagindex As Integer = strAttSQL.IndexOf("FinVoucher.VConfirmFlag")
                If confirmflagindex > 0 Then
                    confirmflagindex = confirmflagindex + 26
                    confirmflag = strAttSQL.Substring(confirmflagindex, 1)
                    G_objService.Sys_WriteDebug("VconfimFlag", confirmflag)
                End If

                ' A missing year or month shows an alert and ends the request before the caption
                ' is set.
                If oldyear = "" Or oldmonth = "" Or newyear = "" Or newmonth = "" Then
                    Response.Write("<script>alert('期初年月和本期年月为必选项'); </script>")
                    Exit Sub
                End If
                If Not IsNumericToken(oldyear) Or Not IsNumericToken(oldmonth) Or Not IsNumericToken(newyear) Or Not IsNumericToken(newmonth) Or (FinItem <> "" AndAlso Not IsNumericToken(FinItem)) Then
                    Response.Write("<script>alert('请选择条件'); </script>")
                    Exit Sub
                End If
            Else
                ' With no query conditions an alert is shown and nothing is queried.
                Response.Write("<script>alert('请选择条件'); </script>")
                Exit Sub
            End If

            Dim strCloseConstion As String
            Dim strCloseDate As String

            Dim strVoucherConstion As String
            Dim strVoucherDate As String

            strCloseConstion = " and CloseYear='" & oldyear & "' and CloseMonth ='" & oldmonth & "' "
            strCloseDate = oldyear & "-" & oldmonth & "-01 00:00:00.000"

            strVoucherDate = ""
            ' Last day of the current month: 31 or 30 by the two month lists, else February, which
            ' gets 29 when the year divides by 4, so 2024 gives day 29 and 2023 day 28.
            If Val(newmonth) = 1 Or Val(newmonth) = 3 Or Val(newmonth) = 5 Or Val(newmonth) = 7 Or Val(newmonth) = 8 Or Val(newmonth) = 10 Or Val(newmonth) = 12 Then
                strVoucherDate = newyear & "-" & newmonth & "-31 23:59:59.999"
            ElseIf Val(newmonth) = 4 Or Val(newmonth) = 6 Or Val(newmonth) = 9 Or Val(newmonth) = 11 Then
                strVoucherDate = newyear & "-" & newmonth & "-30 23:59:59.999"
            ElseIf Val(newyear) Mod 4 = 0 Then
                strVoucherDate = newyear & "-" & newmonth & "-29 23:59:59.999"
            Else
                strVoucherDate = newyear & "-" & newmonth & "-28 23:59:59.999"
            End If

            ' Vouchers run from the first day of the opening month to the last moment of the
            ' current one; CDate parses each text and concatenation turns it back into text.
            strVoucherConstion = " and finvoucher.voucherdate>='" & CDate(strCloseDate) & "' " & " and finvoucher.voucherdate<='" & CDate(strVoucherDate) & "' "

            ' Compared with the first four characters of the item columns, without added quotes.
            If FinItem <> "" Then
                strCloseConstion = strCloseConstion & " and left(CloseFinItem,4) =" & FinItem
                strVoucherConstion = strVoucherConstion & " and left(FinFeeTypeNo,4) =" & FinItem
            End If
            If confirmflag <> "" Then
                ' Val gives 1 for "1" and 0 for a non-digit character.
                strVoucherConstion = strVoucherConstion & " and finvoucher.VConfirmFlag='" & Val(confirmflag) & "'"
            End If

            Dim objFinMain As New Fennoza.AWFinMain.FunJournaling
            objFinMain.SetService(G_objService)
            Dim dt As DataTable
            dt = objFinMain.getYE(strCloseConstion, strVoucherConstion)


            If dt.Rows.Count > 0 Then
                Dim dtTotal As DataRow = dt.NewRow()
                dtTotal.Item(0) = "Total:"
                dtTotal.Item(1) = ""
                dtTotal.Item(2) = ""
                dtTotal.Item(3) = ""
                dtTotal.Item(4) = ""
                ' Sums the sixth, eighth, tenth and twelfth columns over the rows present before
                ' the total row is added, so the total never counts itself.
                dtTotal.Item(5) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(5)))
                dtTotal.Item(6) = ""
                dtTotal.Item(7) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(7)))
                dtTotal.Item(8) = ""
                dtTotal.Item(9) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(9)))
                dtTotal.Item(10) = ""
                dtTotal.Item(11) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(11)))
                dt.Rows.Add(dtTotal)

                CtlListViewMy1.SetData(dt, True)
            Else
                CtlListViewMy1.Running = False
            End If
        End If

        CtlListViewMy1.CaptionString = strCaption
    End Sub

    ''' <summary>
    ''' Trims, strips one surrounding pair of single quotes, and accepts only a non-empty run of
    ''' digits 0 to 9: "'1001'" and "2024" pass, while "", "'" and "12a" fail.
    ''' </summary>
    Private Shared Function IsNumericToken(ByVal value As String) As Boolean
        Dim token As String = value.Trim()
        If token.Length >= 2 AndAlso token.StartsWith("'") AndAlso token.EndsWith("'") Then
            token = token.Substring(1, token.Length - 2).Trim()
        End If
        If token.Length = 0 Then Return False
        For Each c As Char In token
            If c < "0"c Or c > "9"c Then Return False
        Next
        Return True
    End Function



End Class
