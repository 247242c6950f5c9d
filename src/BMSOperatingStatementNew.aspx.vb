' Shows a profit-centre operating statement for a date period. Page_Load gets the query conditions
' as a lowercased column-to-condition dictionary from GET_QryEle. It stores the requested cost
' centre in comp1 as a quoted literal and the period in Begintime and OVertime. It then calls
' GetJurisdiction, which checks the login's LG_GetParaStr(101) value against per-role centre rules
' and appends centre filters to the shared fields strAttSQL and strsql. Only when GetJurisdiction
' returns True are those fields and comp passed to BMSReport.ProfitPlan and shown.
Imports System.Web.UI
Imports AWSysBase
Imports System
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class BMSOperatingStatementNew
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery
    Protected WithEvents CtlListViewMy1 As Global.AWWebSvrCtl.CustomControls.CtlListViewMy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84001) gives the period and the profit centre; GetJurisdiction
    ''' narrows both to what the login may see. Each profit centre's income, cost and profit against
    ''' its sales plan, then comp (the group) over them.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dis_Param As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84001, AddressOf GET_QryEle)
        If dis_Param Is Nothing Then Exit Sub
        ' The key is lowercased because GET_QryEle lowercases the whole condition text, and
        ' Replace_Operator removes the operator, so "= '051'" yields "'051'".
        Dim strCenter As String = BMSReport.QryValue(dis_Param, LCase("FinVoucherFee.VouCostCenterNo"), AddressOf Replace_Operator)
        ' To_SqlLiteral turns both "051" and "'051'" into "'051'", the exact form GetJurisdiction
        ' compares comp1 against. An empty value leaves comp1 empty, which GetJurisdiction treats
        ' as no centre requested, so this line must run before GetJurisdiction.
        If strCenter <> "" Then comp1 = To_SqlLiteral(strCenter)
        Dim dFrom, dTo As Date
        ' dFrom and dTo are filled from the begintime and overtime conditions, again read with
        ' their operators removed.
        BMSReport.QryPeriod(dis_Param, AddressOf Replace_Operator, "begintime", "overtime", dFrom, dTo)
        Begintime = Format(dFrom, "yyyy-MM-dd")
        OVertime = Format(dTo, "yyyy-MM-dd")
        ' On False an alert has already been written to the response and the report is skipped.
        ' True can still carry a '999' filter that GetJurisdiction appended.
        If Not GetJurisdiction(dis_Param) Then Exit Sub
        ' strAttSQL and strsql hold only what GetJurisdiction appended, and comp is "集团" unless a
        ' fixed-centre branch cleared it.
        BMSReport.Show(CtlListViewMy1, BMSReport.ProfitPlan(G_objService, dFrom, dTo, strAttSQL, strsql, False, comp),
            "利润中心[1500/0],计划收入[1500/1],收入[1500/1],收入完成率%[1000/1],成本[1500/1],毛利[1500/1],计划毛利[1500/1],毛利完成率%[1000/1],期间费用[1500/1],利润[1500/1]")
    End Sub

    ''' <summary>
    ''' Removes every comparison operator anywhere in the value, not only a leading one, then trims,
    ''' so "!= '051'" becomes "'051'". The "!" forms go before "=", "&gt;" and "&lt;", since
    ''' removing "=" first would leave a stray "!". A leading "like" is kept, unlike the ledger
    ''' page's version.
    ''' </summary>
    Private Function Replace_Operator(ByVal strValue As String) As String
        If strValue = "" Then Return ""
        '去操作符号
        strValue = strValue.Replace("<>", "")
        strValue = strValue.Replace("!=", "")
        strValue = strValue.Replace("!>", "")
        strValue = strValue.Replace("!<", "")
        strValue = strValue.Replace(">=", "")
        strValue = strValue.Replace("<=", "")
        strValue = strValue.Replace(">", "")
        strValue = strValue.Replace("<", "")
        strValue = strValue.Replace("=", "")
        Return G_objService.SB_MyTrim(strValue)
    End Function

    ''' <summary>
    ''' Builds a single-quoted SQL literal: one surrounding pair of quotes is dropped, inner quotes
    ''' are doubled, and the result is quoted again. For example, "'051'" and "051" both give
    ''' "'051'", "a'b" gives "'a''b'", and Nothing gives "''".
    ''' </summary>
    Private Function To_SqlLiteral(ByVal strValue As String) As String
        Dim strInner As String = If(strValue, "")
        If strInner.Length >= 2 AndAlso strInner.StartsWith("'") AndAlso strInner.EndsWith("'") Then
            strInner = strInner.Substring(1, strInner.Length - 2)
        End If
        Return "'" & strInner.Replace("'", "''") & "'"
    End Function
#Region "将查询条件置入数据库查询集(字典集合)"
    ''' <summary>
    ''' Maps each condition's column to its condition text with the operator kept, so "a.amt &gt;=
    ''' 5" gives "a.amt" -&gt; "&gt;= 5". A part with no operator is dropped, including an empty
    ''' piece from the split. A repeated column keeps its last condition because the indexer
    ''' overwrites.
    ''' </summary>
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)

        Dim di_Result As New Dictionary(Of String, String)

        '得到符合标准的条件素集合
        Dim strwhere As String
        '得到符合标准的分隔符位置
        Dim i As Integer
        Dim objAtt() As String

        If strAttSQL = "" Then Return di_Result

        strAttSQL = LCase(strAttSQL)

        ' The \b boundaries split on "and" as a whole word even with no spaces around it,
        ' including inside a quoted value. Empty pieces are not removed here.
        objAtt = System.Text.RegularExpressions.Regex.Split(strAttSQL, "\band\b")

        For Each strwhere In objAtt
            ' Two-character operators are tested before their one-character parts; testing "="
            ' first would key "a.amt >= 5" as "a.amt >". LastIndexOf splits at the last occurrence
            ' in the part.
            i = strwhere.LastIndexOf("<>")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("!=")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("!>")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("!<")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf(">=")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("<=")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf(">")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("<")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("=")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
            i = strwhere.LastIndexOf("like")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
        Next
        Return di_Result
    End Function


#End Region
#Region "主要代码段"
    Public ltype As Integer
    ''' <summary>
    ''' Holds the " And ..." conditions on FinVoucherFee.VouCostCenterNo that GetJurisdiction
    ''' appends. GET_QryEle's parameter of the same name shadows it.
    ''' </summary>
    Public strAttSQL As String = "" '获取的条件语句
    Public Begintime As String = ""
    Public OVertime As String = ""
    Public times As String = ""
    ''' <summary>
    ''' Holds the same centre filters as strAttSQL but on SalesPlansessionNo; every branch that
    ''' appends to one appends to the other.
    ''' </summary>
    Public strsql As String = ""
    Public newtiems As String = ""
    Public comp As String = "集团"
    ''' <summary>
    ''' Holds the requested or forced centre as a quoted literal such as "'051'"; empty means no
    ''' centre was requested.
    ''' </summary>
    Public comp1 As String = ""
    ''' <summary>
    ''' Branches on LG_GetParaStr(101). List roles accept a requested centre only if it is in their
    ''' list; otherwise they alert and return False. With no centre, the first three list roles get
    ''' an unfiltered report, and the next three get an alert plus a '999' filter. Fixed-centre
    ''' roles get their centre appended, and comp1 is overwritten. Any other value alerts and
    ''' returns False.
    ''' </summary>
    Public Function GetJurisdiction(ByVal dis_Param As Dictionary(Of String, String)) As Boolean


        ' Becomes 1 only when a requested centre passed a list check, so the loop below appends
        ' the query's own centre. It stays -1 for fixed-centre branches, whose filter is already
        ' in place.
        Dim flage As Integer = -1


        If G_objService.LG_GetParaStr(101) = "110000005" Then '大客户
            If comp1 <> "" Then
                If comp1 = "'055'" Or comp1 = "'056'" Or comp1 = "'051'" Then
                Else
                    Response.Write("<script>alert('您只可查看集团数据以及大客户部【UTC】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                End If
                flage = 1
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000006" Then '仓储
            If comp1 <> "" Then
                If comp1 = "'058'" Or comp1 = "'059'" Or comp1 = "'060'" Or comp1 = "'061'" Or comp1 = "'062'" Then
                Else
                    Response.Write("<script>alert('您只可查看集团数据以及国内仓储部【金山】,国内仓储部【六灶】，国内仓储部【天津】，国内仓储部【长沙】,外高桥仓储【化工物流事业部】这五个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                End If
                flage = 1
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000278" Then '大工业
            If comp1 <> "" Then
                If comp1 = "'052'" Or comp1 = "'057'" Or comp1 = "'062'" Then
                Else
                    Response.Write("<script>alert('您只可查看集团数据以及化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                End If
                flage = 1
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "130000015" Or G_objService.LG_GetParaStr(101) = "130000015A" Then '化工本部
            If comp1 <> "" Then
                If comp1 = "'030'" Or comp1 = "'048'" Then
                Else
                    Response.Write("<script>alert('您只可查看综合事业部【供应链】,综合事业部【国际物流】这两个利润中心，且无权查看其他利润中心的数据！');</script>")

                    Return False
                End If
                flage = 1
            Else
                ' With no centre named this role still gets the report, but after the alert both
                ' conditions are filtered to '999'.
                Response.Write("<script>alert('您只可查看综合事业部【供应链】,综合事业部【国际物流】这两个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql = strsql & " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000205" Or G_objService.LG_GetParaStr(101) = "110000205A" Or G_objService.LG_GetParaStr(101) = "110000205D" Then '大客户部
            If comp1 <> "" Then
                If comp1 = "'051'" Or comp1 = "'055'" Or comp1 = "'056'" Then
                Else
                    Response.Write("<script>alert('您只可查看大客户部【UTC】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")

                    Return False
                End If
                flage = 1
            Else
                Response.Write("<script>alert('您只可查看大客户部【UTC】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql = strsql & " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000233" Then '大工业
            If comp1 <> "" Then
                If comp1 = "'052'" Or comp1 = "'057'" Or comp1 = "'062'" Then
                Else
                    Response.Write("<script>alert('您只可查看化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")

                    Return False
                End If
                flage = 1
            Else
                Response.Write("<script>alert('您只可查看化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql = strsql & " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000297" Then    '大宗业务
            ' Applies whatever centre the query asked for, with comp cleared before ProfitPlan.
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='050' "
            strsql = strsql & " And  SalesPlansessionNo= '050' "
            comp1 = "'050'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "110000287" Or G_objService.LG_GetParaStr(101) = "110000335" Or G_objService.LG_GetParaStr(101) = "110000335A" Then    '仓储62
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='062' "
            strsql = strsql & " And  SalesPlansessionNo= '062' "
            comp1 = "'062'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "110000301" Then
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='044' "
            strsql = strsql & " And  SalesPlansessionNo= '044' "
            comp1 = "'044'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "112000001" Or G_objService.LG_GetParaStr(101) = "112000001A" Then
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='056' "
            strsql = strsql & " And  SalesPlansessionNo= '056' "
            comp1 = "'056'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "111000001" Or G_objService.LG_GetParaStr(101) = "111000001KA" Then    '大客与仓储
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='055' "
            strsql = strsql & " And  SalesPlansessionNo= '055' "
            comp1 = "'055'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "114000004" Then    '青岛保税仓储
            strAttSQL = strAttSQL & " And  FinVoucherFee.VouCostCenterNo='043' "
            strsql = strsql & " And  SalesPlansessionNo= '043' "
            comp1 = "'043'"
            comp = ""
        Else
            Response.Write("<script>alert('您无权查看该表的数据！');</script>")
            Return False
        End If

        ' Example: login 110000005 querying "finvoucherfee.voucostcenterno = '051'" passes the
        ' list check. This loop then adds " And finvoucherfee.voucostcenterno='051'" to strAttSQL
        ' and " And  SalesPlansessionNo ='051'" to strsql.
        If flage = 1 Then
            Dim strKey As String
            Dim strValue As String
            For Each strKey In dis_Param.Keys
                strValue = dis_Param(strKey)
                Select Case strKey
                    Case LCase("FinVoucherFee.VouCostCenterNo")
                        ' Rebuilt exactly as Page_Load built comp1, so the appended literal equals
                        ' the value just checked.
                        strValue = To_SqlLiteral(Replace_Operator(strValue))
                        strAttSQL = strAttSQL & " And " & strKey & "=" & strValue
                        strsql = strsql & " And  SalesPlansessionNo =" & strValue
                        comp1 = strValue
                End Select
            Next
        End If


        Return True
    End Function
#End Region
End Class
