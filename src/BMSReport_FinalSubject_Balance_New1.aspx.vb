' Shows a subject balance report. Page_Load gets the query conditions from
' BMSReport.QryConditions, which is handed GET_QryEle, then picks a caption list from the
' foreigncurrency and auxiliary conditions. It passes both to BMSReport.ShowLedger together with
' the list view. Replace_Operator goes to QryValue and ShowLedger as the function that reduces a
' stored operator-plus-value string to a bare value. The two caption builders return
' comma-separated name[x/y] entries. The auxiliary list replaces the currency-dependent one when
' both apply.
Imports Newtonsoft
Imports Newtonsoft.Json

Partial Public Class BMSReport_FinalSubject_Balance_New1
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        ' Page_Load has no Handles clause, so it is attached to the Load event here, once per page
        ' instance.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84002) gives the period, the subjects (code like) and whether the
    ''' auxiliary accounts and the original currency show; the balances of each subject from its lines.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dis As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84002, AddressOf GET_QryEle)
        ' Only Nothing stops the page here; an empty dictionary still goes on to the caption
        ' choice and ShowLedger.
        If dis Is Nothing Then Exit Sub
        ' The default list holds the six original-currency columns only when foreigncurrency reads
        ' "1", which gives 16 entries instead of 10.
        Dim strCaption As String = _GETNOAvxiliary(BMSReport.QryValue(dis, "foreigncurrency", AddressOf Replace_Operator) = "1")
        ' When auxiliary reads "1", the 22-entry list wins whatever foreigncurrency says. So
        ' auxiliary "1" with foreigncurrency "0" still shows the original-currency columns.
        If BMSReport.QryValue(dis, "auxiliary", AddressOf Replace_Operator) = "1" Then strCaption = _GETInitCaption()
        BMSReport.ShowLedger(G_objService, CtlListViewMy1, dis, AddressOf Replace_Operator, strCaption, False)
    End Sub

    ''' <summary>
    ''' Every occurrence of each operator is removed, not only a leading one. The two-character
    ''' forms go first, so "!=" and "!&gt;" leave no stray "!" once "=" or "&gt;" is gone. For
    ''' example, "&gt;= 2024" loses "&gt;=" and leaves " 2024" for SB_MyTrim.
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
        ' This check runs after the symbols are stripped. A value starting with lowercase "like"
        ' loses those four letters, so "like '10%'" becomes " '10%'", and a bare "like" becomes
        ' empty.
        If (strValue.IndexOf(LCase("Like")) = 0) Then
            strValue = Microsoft.VisualBasic.Right(strValue, strValue.Length - 4)
        End If
        Return (G_objService.SB_MyTrim(strValue))

    End Function
    ''' <summary>
    ''' Splits a condition into field and operator-plus-value pairs. For example, "Amount &gt;= 100
    ''' AND Code = '1001'" gives "amount" with "&gt;= 100" and "code" with "= '1001'". Segments with
    ''' no operator are dropped. A field that appears twice keeps its last condition, so "d &gt;=
    ''' 1 and d &lt;= 9" gives "d" with "&lt;= 9".
    ''' </summary>
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)
        Dim dictryEle As New Dictionary(Of String, String)
        Dim intIndex As Integer
        Dim strGetSQL As String
        ' Empty input gives an empty dictionary, not Nothing.
        If strAttSQL = "" Then
            Return (dictryEle)
        End If
        Dim aryQryEle() As String
        ' Lowercasing the whole string makes every key and value lowercase. That is why lookups
        ' use names such as "foreigncurrency" and why Replace_Operator tests only for lowercase
        ' "like".
        strAttSQL = LCase(strAttSQL)
        ' The separator needs a space on each side, so "brand = 1" is not split inside its name;
        ' empty pieces are dropped.
        aryQryEle = strAttSQL.Split(New String() {" and "}, StringSplitOptions.RemoveEmptyEntries)
        For Each strGetSQL In aryQryEle
            ' Operators are tried longest first because the short ones sit inside the long ones.
            ' If "=" were tried first, "a <= 5" would become key "a <" with value "= 5"; testing
            ' "<=" first gives "a" and "<= 5". The operator stays at the front of the value.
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
                                                ' The like test is reached only when a segment has
                                                ' no comparison symbol. LastIndexOf lets a field
                                                ' whose name contains "like" still split at the
                                                ' final word, so "islike like 'y%'" gives key
                                                ' "islike".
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
    ''' Returns all 22 entries: four subject columns, twelve amounts (opening, current and closing
    ''' debit and credit, each with an original-currency twin) and six auxiliary columns.
    ''' </summary>
    Private Function _GETInitCaption() As String
        Dim strCaption As String = ""
        strCaption = strCaption & "科目级次[1000/0]"
        strCaption = strCaption & ",科目编码[1500/0]"
        strCaption = strCaption & ",科目名称[3500/0]"
        strCaption = strCaption & ",币制[1000/2]"
        strCaption = strCaption & ",期初借方原币发生金额[1800/1]"
        strCaption = strCaption & ",期初借方发生金额[1800/1]"
        strCaption = strCaption & ",期初贷方原币发生金额[1800/1]"
        strCaption = strCaption & ",期初贷方发生金额[1800/1]"
        strCaption = strCaption & ",本期借方原币发生金额[1800/1]"
        strCaption = strCaption & ",本期借方发生金额[1800/1]"
        strCaption = strCaption & ",本期贷方原币发生金额[1800/1]"
        strCaption = strCaption & ",本期贷方发生金额[1800/1]"
        strCaption = strCaption & ",期末借方原币发生金额[1800/1]"
        strCaption = strCaption & ",期末借方发生金额[1800/1]"
        strCaption = strCaption & ",期末贷方原币发生金额[1800/1]"
        strCaption = strCaption & ",期末贷方发生金额[1800/1]"
        strCaption = strCaption & ",利润中心辅助[2000/2]"
        strCaption = strCaption & ",往来辅助[3500/2]"
        strCaption = strCaption & ",分公司辅助[2000/2]"
        strCaption = strCaption & ",部门辅助[2000/2]"
        strCaption = strCaption & ",人员辅助[2000/2]"
        strCaption = strCaption & ",项目辅助[2000/2]"
        Return strCaption
    End Function
    ''' <summary>
    ''' Leaves out the auxiliary columns. The flag decides whether each of the six original-currency
    ''' amounts sits just before its matching amount, giving 16 entries for true and 10 for false;
    ''' 币制 stays in both.
    ''' </summary>
    Private Function _GETNOAvxiliary(ByVal bIsForeignCurrency As Boolean) As String
        Dim strCaption As String = ""
        strCaption = strCaption & "科目级次[1000/0]"
        strCaption = strCaption & ",科目编码[1500/0]"
        strCaption = strCaption & ",科目名称[3500/0]"
        strCaption = strCaption & ",币制[1000/2]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",期初借方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",期初借方发生金额[2000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",期初贷方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",期初贷方发生金额[2000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",本期借方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",本期借方发生金额[2000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",本期贷方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",本期贷方发生金额[2000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",期末借方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",期末借方发生金额[2000/1]"
        strCaption = strCaption & If(bIsForeignCurrency = True, ",期末贷方原币发生金额[2000/1]", "")
        strCaption = strCaption & ",期末贷方发生金额[2000/1]"
        Return strCaption
    End Function
End Class
