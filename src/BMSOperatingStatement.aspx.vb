' Renders profit figures per profit centre for a chosen period, limited by what the login may see.
' Page_Load reads the query conditions, which GET_QryEle splits into column-to-condition pairs,
' and takes the period and any requested profit centre. It then calls GetJurisdiction, which
' checks the request and appends centre filters to strAttSQL for voucher rows and to strsql for
' sales plans, and may clear comp. Only when GetJurisdiction returns True are both filter strings
' and comp passed to BMSReport.ProfitPlan. Replace_Operator and ToSqlStringLiteral turn the
' requested centre into a quoted literal such as '051', so it can be compared with the allowed
' lists and placed in the filters.
Option Explicit On
Option Strict Off

Imports AWConstant.clsConstValue
Imports AWWebSvrCtl
Imports AWSysBase
Imports AWSysPrevlige.PrivilegeConfig

Imports System.Drawing
Partial Public Class BMSOperatingStatement
    Inherits SysPageBase


    Public ltype As Integer
    ''' <summary>
    ''' Extra conditions on FinVoucherFee.VouCostCenterNo. Each one starts with " And ", so the text
    ''' is appended to an existing condition. GetJurisdiction adds to it, and ProfitPlan receives
    ''' it.
    ''' </summary>
    Public strAttSQL As String = "" '用于查询过滤
    Public Begintime As String = ""
    Public OVertime As String = ""
    Public times As String = ""
    ''' <summary>
    ''' Matching conditions on SalesPlansessionNo. GetJurisdiction always appends to this field and
    ''' to strAttSQL together, so plan and actual figures are filtered on the same centre.
    ''' </summary>
    Public strsql As String = "" '联运限制可看利润中心
    Public newtiems As String = ""


    ''' <summary>
    ''' Passed to ProfitPlan. The fixed-centre branches of GetJurisdiction set it to empty; every
    ''' other path leaves the group value.
    ''' </summary>
    Public comp As String = "集团"
    ''' <summary>
    ''' The requested or forced centre as a quoted literal such as '051'. Empty means no centre was
    ''' requested. GetJurisdiction compares it with exact quoted strings, so it must be built
    ''' through ToSqlStringLiteral.
    ''' </summary>
    Public comp1 As String = ""

    Public Sub New()
        ' Page_Load has no Handles clause, so this line is what runs it on Load.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84001) gives the period and the profit centre; GetJurisdiction
    ''' narrows both to what the login may see. Each profit centre's income, cost and profit against
    ''' its sales plan, then comp (the group) over them.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dis_Param As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84001, AddressOf GET_QryEle)
        ' When QryConditions returns Nothing, the request ends and no report is shown.
        If dis_Param Is Nothing Then Exit Sub
        Dim strCenter As String = BMSReport.QryValue(dis_Param, LCase("FinVoucherFee.VouCostCenterNo"), AddressOf Replace_Operator)
        ' For example, a condition "= 055" is reduced by Replace_Operator to 055, and
        ' ToSqlStringLiteral then gives '055'. An empty value leaves comp1 empty.
        If strCenter <> "" Then comp1 = ToSqlStringLiteral(strCenter)
        Dim dFrom, dTo As Date
        BMSReport.QryPeriod(dis_Param, AddressOf Replace_Operator, "begintime", "overtime", dFrom, dTo)
        Begintime = Format(dFrom, "yyyy-MM-dd")
        OVertime = Format(dTo, "yyyy-MM-dd")
        ' comp1 must be set before this call because GetJurisdiction checks it. Both filter
        ' strings must be complete before ProfitPlan runs, which is why this call comes before
        ' Show.
        If Not GetJurisdiction(dis_Param) Then Exit Sub
        BMSReport.Show(CtlListViewMy1, BMSReport.ProfitPlan(G_objService, dFrom, dTo, strAttSQL, strsql, False, comp),
            "利润中心[1500/0],计划收入[1500/1],收入[1500/1],收入完成率%[1000/1],成本[1500/1],毛利[1500/1],计划毛利[1500/1],毛利完成率%[1000/1],期间费用[1500/1],利润[1500/1]")
    End Sub


#Region "1) ********************数据操作函数******************** "

    '******************************************************************
    ' Comments : 过滤操作符号，避免跨权限。
    '******************************************************************
    Private Function Replace_Operator(ByVal strValue As String) As String
        If strValue = "" Then
            Return ""
        End If
        ' Two-character operators are removed first. If "=" and ">" went first, "!=" and "!>"
        ' would leave a stray "!" behind.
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

    '******************************************************************
    ' Comments : 将值作为单引号字符串常量返回，内部单引号成对转义。
    '******************************************************************
    Private Function ToSqlStringLiteral(ByVal strValue As String) As String
        If strValue Is Nothing Then
            strValue = ""
        End If
        ' Only one pair of surrounding quotes is removed. This makes the function give the same
        ' result for 051 and '051'. A lone "'" has length 1 and is kept, so it gets doubled.
        If strValue.Length >= 2 AndAlso strValue.StartsWith("'") AndAlso strValue.EndsWith("'") Then
            strValue = strValue.Substring(1, strValue.Length - 2)
        End If
        ' For example, '051' becomes 051 and is returned as '051', and O'K becomes 'O''K'.
        Return "'" & strValue.Replace("'", "''") & "'"
    End Function

    '******************************************************************
    ' Comments : 返回所有过滤条件
    '******************************************************************
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)
        GET_QryEle = New Dictionary(Of String, String)
        ' An empty filter gives an empty dictionary, not Nothing.
        If strAttSQL = "" Then
            Exit Function
        End If
        strAttSQL = LCase(strAttSQL)
        ' Lowercasing first means "AND" also splits the text, and it makes the keys lowercase.
        ' That is why callers look up keys with LCase. The \b anchors split only on the whole
        ' word, so a name such as "brand" stays intact.
        Dim astrEle() As String = System.Text.RegularExpressions.Regex.Split(strAttSQL, "\band\b")
        Dim i As Integer
        Dim strEle As String
        For Each strEle In astrEle
            ' Each element is tested against one operator at a time, two-character operators
            ' before single ones. For "a <> 1", testing ">" first would give the key "a <". The
            ' value keeps its operator, for example "<> 1", and Replace_Operator strips it later.
            i = strEle.LastIndexOf("<>")
            If i >= 0 Then
                ' A column that appears twice in the filter keeps its last condition.
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("!=")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("!>")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("!<")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf(">=")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("<=")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf(">")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("<")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            i = strEle.LastIndexOf("=")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
            ' "like" is tested last. An element with none of these operators adds no entry.
            i = strEle.LastIndexOf("like")
            If i >= 0 Then
                GET_QryEle.Item(G_objService.SB_MyTrim(strEle.Substring(0, i))) = G_objService.SB_MyTrim(strEle.Substring(i))
                Continue For
            End If
        Next
    End Function

#End Region

    Public Function GetJurisdiction(ByVal dis_Param As Dictionary(Of String, String)) As Boolean
        Dim len As Integer = -1
        ' Login parameter 101 picks a branch. The first branches allow only a listed set of
        ' centres.
        If G_objService.LG_GetParaStr(101) = "110000005" Then
            ' A requested centre outside the list stops the report. A listed one sets len to 1, so
            ' the loop at the end applies it. With no request, nothing is added, and the report
            ' covers the whole group.
            If comp1 <> "" Then
                If comp1 <> "'055'" And comp1 <> "'056'" And comp1 <> "'051'" Then
                    Me.Response.Write("<script>alert('您只可查看集团数据以及大客户部【PRIDEVIO】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000006" Then
            If comp1 <> "" Then
                If comp1 <> "'058'" And comp1 <> "'059'" And comp1 <> "'060'" And comp1 <> "'061'" And comp1 <> "'062'" Then
                    Me.Response.Write("<script>alert('您只可查看集团数据以及国内仓储部【金山】,国内仓储部【六灶】，国内仓储部【天津】，国内仓储部【长沙】,外高桥仓储【化工物流事业部】这五个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If

            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000278" Then
            If comp1 <> "" Then
                If comp1 <> "'052'" And comp1 <> "'057'" And comp1 <> "'062'" Then
                    Me.Response.Write("<script>alert('您只可查看集团数据以及化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If

            End If
        ElseIf G_objService.LG_GetParaStr(101) = "130000015" Or G_objService.LG_GetParaStr(101) = "130000015A" Then
            If comp1 <> "" Then
                If comp1 <> "'030'" And comp1 <> "'048'" Then
                    Me.Response.Write("<script>alert('您只可查看综合事业部【供应链】,综合事业部【国际物流】这两个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If
            Else
                ' In this branch and the next two, an empty request still returns True, but both
                ' filters are tied to centre '999' after the alert.
                Me.Response.Write("<script>alert('您只可查看综合事业部【供应链】,综合事业部【国际物流】这两个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL += " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql += " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000205" Or G_objService.LG_GetParaStr(101) = "110000205A" Or G_objService.LG_GetParaStr(101) = "110000205D" Then
            If comp1 <> "" Then
                If comp1 <> "'051'" And comp1 <> "'055'" And comp1 <> "'056'" Then
                    Me.Response.Write("<script>alert('您只可查看大客户部【PRIDEVIO】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If

            Else
                Me.Response.Write("<script>alert('您只可查看大客户部【PRIDEVIO】,大客户部【广州】，大客户部【大连】，这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL += " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql += " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000233" Then
            If comp1 <> "" Then
                If comp1 <> "'052'" And comp1 <> "'057'" And comp1 <> "'062'" Then
                    Me.Response.Write("<script>alert('您只可查看化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                    Return False
                Else
                    len = 1
                End If

            Else
                Me.Response.Write("<script>alert('您只可查看化工物流事业部,BRIVEVIO-化工物流事业部，外高桥仓储【化工物流事业部】这三个利润中心，且无权查看其他利润中心的数据！');</script>")
                strAttSQL += " And  FinVoucherFee.VouCostCenterNo='999' "
                strsql += " And  SalesPlansessionNo= '999' "
            End If
        ElseIf G_objService.LG_GetParaStr(101) = "110000297" Then
            ' In the fixed-centre branches, len stays -1, so any centre the user asked for is
            ' ignored. Both filters, comp1 and comp are set to one centre.
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='050' "
            strsql += " And  SalesPlansessionNo= '050' "
            comp1 = "'050'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "110000287" Or G_objService.LG_GetParaStr(101) = "110000335" Or G_objService.LG_GetParaStr(101) = "110000335A" Then
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='062' "
            strsql += " And  SalesPlansessionNo= '062' "
            comp1 = "'062'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "110000301" Then
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='044' "
            strsql += " And  SalesPlansessionNo= '044' "
            comp1 = "'044'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "112000001" Or G_objService.LG_GetParaStr(101) = "112000001A" Then
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='056' "
            strsql += " And  SalesPlansessionNo= '056' "
            comp1 = "'056'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "111000001" Or G_objService.LG_GetParaStr(101) = "111000001KA" Then
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='055' "
            strsql += " And  SalesPlansessionNo= '055' "
            comp1 = "'055'"
            comp = ""
        ElseIf G_objService.LG_GetParaStr(101) = "114000004" Then
            strAttSQL += " And  FinVoucherFee.VouCostCenterNo='043' "
            strsql += " And  SalesPlansessionNo= '043' "
            comp1 = "'043'"
            comp = ""
        Else
            ' Any other value of parameter 101 shows this alert and returns False, so no report is
            ' built.
            Me.Response.Write("<script>alert('您无权查看该表的数据！');</script>")
            Return False
        End If

        Dim strkey As String
        Dim strvalue As String
        ' len is 1 only after a requested centre has passed an allowed-list check.
        If len = 1 Then
            For Each strkey In dis_Param.Keys
                strvalue = dis_Param(strkey)
                'strkey 为前台控件ID，dis_Param格式为小写的方式
                Select Case strkey
                    Case LCase("FinVoucherFee.VouCostCenterNo")
                        ' The value is normalised again from the raw condition. The lowercased key
                        ' itself is placed into strAttSQL as the column name.
                        strvalue = ToSqlStringLiteral(Replace_Operator(strvalue))
                        strAttSQL += " And " + strkey + "=" + strvalue
                        strsql += " And  SalesPlansessionNo =" + strvalue
                        ' comp1 ends with the same literal that was added to both filters.
                        comp1 = strvalue
                End Select
            Next
        End If

        Return True
    End Function


End Class
