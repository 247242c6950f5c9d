' Shows a subject detail ledger. Page_Load takes the query conditions from
' BMSReport.QryConditions, called with GET_QryEle, picks a caption list and hands both to
' BMSReport.ShowLedger with its last argument True. The full list from _GETInitCaption is the
' default. _GETNoForeignCurrency replaces it only when a foreigncurrency condition is present.
' Replace_Operator is passed along as the function that reduces a stored operator-plus-value
' string to its bare value.
Imports Newtonsoft
Imports Newtonsoft.Json

Partial Public Class BMSReport_FinalSubject_Detail
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        ' Page_Load has no Handles clause; this attaches it to Load when the page object is
        ' constructed.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84003) gives the period, the subjects (code like) and whether the
    ''' original currency shows; each line of those subjects with the balance after it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dis As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84003, AddressOf GET_QryEle)
        ' A Nothing result shows nothing; an empty dictionary still reaches ShowLedger with the
        ' default caption.
        If dis Is Nothing Then Exit Sub
        Dim strCaption As String = _GETInitCaption()
        ' Here the presence of the key decides, unlike the balance page. With no foreigncurrency
        ' condition the 21-entry default stays, and a value of "1" gives the same 21 names. Any
        ' other value drops the currency column and the four original-currency amounts, leaving
        ' 16.
        If dis.ContainsKey("foreigncurrency") Then strCaption = _GETNoForeignCurrency(BMSReport.QryValue(dis, "foreigncurrency", AddressOf Replace_Operator) = "1")
        BMSReport.ShowLedger(G_objService, CtlListViewMy1, dis, AddressOf Replace_Operator, strCaption, True)
    End Sub

    ''' <summary>
    ''' Strips every comparison symbol wherever it occurs, two-character forms before one-character
    ''' ones so no "!" is left behind. For example, "&lt;&gt; 'cny'" becomes " 'cny'" before
    ''' SB_MyTrim.
    ''' </summary>
    Private Function Replace_Operator(ByVal strValue As String) As String
        If strValue = "" Then
            Return ("")
        End If
        strValue = strValue.Replace("<>", "")
        strValue = strValue.Replace("!=", "")
        strValue = strValue.Replace("!>", "")
        strValue = strValue.Replace("!<", "")
        strValue = strValue.Replace(">=", "")
        strValue = strValue.Replace("<=", "")
        strValue = strValue.Replace(">", "")
        strValue = strValue.Replace("<", "")
        strValue = strValue.Replace("=", "")
        ' Only lowercase "like" at position 0 is cut, as four characters, so "like '5501%'" leaves
        ' " '5501%'".
        If (strValue.IndexOf(LCase("Like")) = 0) Then
            strValue = Microsoft.VisualBasic.Right(strValue, strValue.Length - 4)
        End If
        Return (G_objService.SB_MyTrim(strValue))

    End Function
    ''' <summary>
    ''' Builds a field to operator-plus-value map from the condition string. For example, "Code like
    ''' '10%'" gives "code" with "like '10%'". Segments without any operator are skipped. A repeated
    ''' field keeps its last condition, as with "t &gt;= 1 and t &lt;= 9".
    ''' </summary>
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)
        Dim dictryEle As New Dictionary(Of String, String)
        Dim intIndex As Integer
        Dim strGetSQL As String
        ' Empty input returns an empty dictionary, never Nothing.
        If strAttSQL = "" Then
            Return (dictryEle)
        End If
        Dim aryQryEle() As String
        ' After this every key and value is lowercase, so lookups such as "foreigncurrency" must
        ' use lowercase names.
        strAttSQL = LCase(strAttSQL)
        ' The separator needs a space on both sides. "a=1 and b=2" splits, but "a=1and b=2" stays
        ' one segment and is keyed "a=1and b" at its last "=". Empty entries are removed.
        aryQryEle = strAttSQL.Split(New String() {" and "}, StringSplitOptions.RemoveEmptyEntries)
        For Each strGetSQL In aryQryEle
            ' Longer operators are tested before the shorter ones they contain. If ">" alone were
            ' tried, "a <> 1" would give key "a <" and value "> 1"; with "<>" first it gives "a"
            ' and "<> 1". Each value keeps its operator in front for Replace_Operator to strip.
            intIndex = strGetSQL.LastIndexOf("<>")
            If intIndex >= 0 Then
                dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
            Else
                intIndex = strGetSQL.LastIndexOf("!=")
                If intIndex >= 0 Then
                    dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                Else
                    intIndex = strGetSQL.LastIndexOf("!>")
                    If intIndex >= 0 Then
                        dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                    Else
                        intIndex = strGetSQL.LastIndexOf("!<")
                        If intIndex >= 0 Then
                            dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                        Else
                            intIndex = strGetSQL.LastIndexOf(">=")
                            If intIndex >= 0 Then
                                dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                            Else
                                intIndex = strGetSQL.LastIndexOf("<=")
                                If intIndex >= 0 Then
                                    dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                                Else
                                    intIndex = strGetSQL.LastIndexOf(">")
                                    If intIndex >= 0 Then
                                        dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                                    Else
                                        intIndex = strGetSQL.LastIndexOf("<")
                                        If intIndex >= 0 Then
                                            dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                                        Else
                                            intIndex = strGetSQL.LastIndexOf("=")
                                            If intIndex >= 0 Then
                                                dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                                            Else
                                                ' Reached only when the segment has no comparison
                                                ' symbol. The key is everything before the last
                                                ' "like", and the value starts with that word.
                                                intIndex = strGetSQL.LastIndexOf("like")
                                                If intIndex >= 0 Then
                                                    dictryEle(G_objService.SB_MyTrim(strGetSQL.Substring(0, intIndex))) = G_objService.SB_MyTrim(strGetSQL.Substring(intIndex))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        Return (dictryEle)
    End Function
    ''' <summary>
    ''' Returns the full 21-entry caption: voucher time, subject, voucher number, summary, rate,
    ''' currency, four amounts each with an original-currency twin, the counter subject and six
    ''' auxiliary columns.
    ''' </summary>
    Private Function _GETInitCaption() As String
        Dim strCaption As String = ""
        strCaption = strCaption & "凭证时间[1200/0]"
        strCaption = strCaption & ",科目编号[1500/0]"
        strCaption = strCaption & ",凭证编号[1600/0]"
        strCaption = strCaption & ",摘要[4000/0]"
        strCaption = strCaption & ",汇率[1000/1]"
        strCaption = strCaption & ",币种[1000/2]"
        strCaption = strCaption & ",借方原币金额[1800/1]"
        strCaption = strCaption & ",借方金额[1800/1]"
        strCaption = strCaption & ",贷方原币金额[1800/1]"
        strCaption = strCaption & ",贷方金额[1800/1]"
        strCaption = strCaption & ",余额借方原币金额[1800/1]"
        strCaption = strCaption & ",余额借方金额[1800/1]"
        strCaption = strCaption & ",余额贷方原币金额[1800/1]"
        strCaption = strCaption & ",余额贷方金额[1800/1]"
        strCaption = strCaption & ",对方科目[1800/1]"
        strCaption = strCaption & ",利润中心辅助[3500/2]"
        strCaption = strCaption & ",往来辅助[3500/2]"
        strCaption = strCaption & ",分公司辅助[3500/2]"
        strCaption = strCaption & ",部门辅助[2000/2]"
        strCaption = strCaption & ",人员辅助[2000/2]"
        strCaption = strCaption & ",项目辅助[2000/2]"
        Return strCaption
    End Function
    ''' <summary>
    ''' With True this returns the same 21 names as _GETInitCaption, but with 2000 instead of 1800
    ''' in the four original-currency amount entries. With False the currency column and those four
    ''' entries are left out.
    ''' </summary>
    Private Function _GETNoForeignCurrency(ByVal bIsForeignCurrency As Boolean) As String
        Dim strCaption As String = ""
        strCaption = strCaption & "凭证时间[1200/0]"
        strCaption = strCaption & ",科目编号[1500/0]"
        strCaption = strCaption & ",凭证编号[1600/0]"
        strCaption = strCaption & ",摘要[4000/0]"
        strCaption = strCaption & ",汇率[1000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",币种[1000/2]", "")
        strCaption = strCaption & If(bIsForeignCurrency = True, ",借方原币金额[2000/1]", "")
        strCaption = strCaption & ",借方金额[1800/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",贷方原币金额[2000/1]", "")
        strCaption = strCaption & ",贷方金额[1800/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",余额借方原币金额[2000/1]", "")
        strCaption = strCaption & ",余额借方金额[1800/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",余额贷方原币金额[2000/1]", "")
        strCaption = strCaption & ",余额贷方金额[1800/1]"
        strCaption = strCaption & ",对方科目[1800/1]"
        strCaption = strCaption & ",利润中心辅助[3500/2]"
        strCaption = strCaption & ",往来辅助[3500/2]"
        strCaption = strCaption & ",分公司辅助[3500/2]"
        strCaption = strCaption & ",部门辅助[2000/2]"
        strCaption = strCaption & ",人员辅助[2000/2]"
        strCaption = strCaption & ",项目辅助[2000/2]"
        Return strCaption
    End Function
End Class
