' Shows a monthly sales and gross-profit plan report. Page_Load gets the conditions through
' BMSReport.QryConditions with GET_QryEle and reads a year and a profit-centre value through
' Replace_Operator. It asks BMSReport.ProfitPlan for that calendar year and gives the result to
' BMSReport.Show with an eight-column caption list. GET_QryEle here splits on the word "and" with
' a regular expression, and Replace_Operator keeps a leading "like".
Imports Newtonsoft
Imports Newtonsoft.Json

Partial Public Class BMSsalesMarginPlan
    Inherits AWWebSvrCtl.SysPageBase
    Public ltype As Integer

    Public Sub New()
        ' Page_Load has no Handles clause; it is attached to Load here when the page object is
        ' constructed.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84004) gives the year (this year without one) and the profit
    ''' centre; each centre's sales and gross profit of each month against its plan.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dis As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84004, AddressOf GET_QryEle)
        If dis Is Nothing Then Exit Sub
        ' Keys are lowercased to match the lowercase names GET_QryEle produces. Val reads the
        ' leading number and CInt rounds it, so "2024" gives 2024 and an empty value gives 0.
        Dim lYear As Integer = CInt(Val(BMSReport.QryValue(dis, LCase("SvcSalesPlan.SalesPlanYear"), AddressOf Replace_Operator)))
        ' Years outside 1900 to 9999 fall back to the current year, which also keeps New Date
        ' below from receiving a year it rejects. For example, 0 from an empty value becomes
        ' Today.Year.
        If lYear < 1900 OrElse lYear > 9999 Then lYear = Today.Year
        Dim strCenter As String = BMSReport.QryValue(dis, LCase("SvcSalesPlan.SalesPlansessionNo"), AddressOf Replace_Operator)
        ' The range passed is the whole calendar year, so lYear 2024 asks for 1 January 2024
        ' through 31 December 2024.
        BMSReport.Show(CtlListViewMy1, BMSReport.ProfitPlan(G_objService, New Date(lYear, 1, 1), New Date(lYear, 12, 31), "", "", True, "", strCenter),
            "利润中心[1500/0],月份[1000/0],计划收入[1500/1],收入[1500/1],收入完成率%[1000/1],计划毛利[1500/1],毛利[1500/1],毛利完成率%[1000/1]")
    End Sub

    ''' <summary>
    ''' Removes every comparison symbol, longest first so "!=" leaves no "!". Unlike the ledger
    ''' pages' version, a leading "like" is not cut, so "like '10%'" keeps the word when it reaches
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
        Return (G_objService.SB_MyTrim(strValue))

    End Function
    ''' <summary>
    ''' Maps each field to its operator and value, all lowercase, so "Qty &gt; 5" gives "qty" with
    ''' "&gt; 5". Segments without an operator are dropped. A field named twice keeps
    ''' its last condition.
    ''' </summary>
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)
        Dim dictryEle As New Dictionary(Of String, String)
        Dim intIndex As Integer
        Dim strGetSQL As String
        If strAttSQL = "" Then
            Return (dictryEle)
        End If
        Dim aryQryEle() As String
        strAttSQL = LCase(strAttSQL)
        ' The separator is the word "and", matched after lowercasing.
        aryQryEle = System.Text.RegularExpressions.Regex.Split(strAttSQL, "\band\b")

        ' The \b boundaries mean "brand = 1" stays whole while "(a=1)and(b=2)" splits into two.
        ' Empty pieces are not removed, but a blank segment holds no operator and adds nothing to
        ' the dictionary.
        For Each strGetSQL In aryQryEle
            ' Two-character operators are tried before the single characters inside them. So "x >=
            ' 5" is keyed "x" rather than being split at "=" into key "x >" and value "= 5".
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
End Class
