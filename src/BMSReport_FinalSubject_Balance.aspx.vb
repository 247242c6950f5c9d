' Shows a subject balance ledger for a query. Page_Load receives the conditions as a lowercased
' column-to-condition dictionary from GET_QryEle. It reads the foreigncurrency and auxiliary flags
' through Replace_Operator and picks a column caption from _GETNOAvxiliary or _GETInitCaption. It
' then hands the dictionary, Replace_Operator and that caption to BMSReport.ShowLedger.
Imports System.Web.UI
Imports AWSysBase
Imports System
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports Spire.Xls
Imports AWFinance.FinCom.OutFin

Partial Public Class BMSReport_FinalSubject_Balance
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The query (QueryIndex, else 84002) gives the period, the subjects (code like) and whether the
    ''' auxiliary accounts and the original currency show; the balances of each subject from its lines.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dis As Dictionary(Of String, String) = BMSReport.QryConditions(Me, CtlQuery1, CtlListViewMy1, 84002, AddressOf GET_QryEle)
        If dis Is Nothing Then Exit Sub
        ' A flag is set only when its stripped value is exactly "1", so "= 1" sets it and any
        ' other value does not. With foreigncurrency set the caption has 16 columns (three, plus
        ' currency, plus twelve amounts); otherwise it has 9.
        Dim strCaption As String = _GETNOAvxiliary(BMSReport.QryValue(dis, "foreigncurrency", AddressOf Replace_Operator) = "1")
        ' This caption replaces the first one outright and always includes the currency and
        ' original-currency columns, whatever foreigncurrency says.
        If BMSReport.QryValue(dis, "auxiliary", AddressOf Replace_Operator) = "1" Then strCaption = _GETInitCaption()
        BMSReport.ShowLedger(G_objService, CtlListViewMy1, dis, AddressOf Replace_Operator, strCaption, False)
    End Sub

#Region "字符处理"
    ''' <summary>
    ''' Does the same operator removal as the operating statement page, plus a leading "like": "like
    ''' '1001%'" ends up as "'1001%'" after the trim.
    ''' </summary>
    Private Function Replace_Operator(ByVal strValue As String) As String
        If strValue = "" Then Return ""
        strValue = strValue.Replace("<>", "")
        strValue = strValue.Replace("!=", "")
        strValue = strValue.Replace("!>", "")
        strValue = strValue.Replace("!<", "")
        strValue = strValue.Replace(">=", "")
        strValue = strValue.Replace("<=", "")
        strValue = strValue.Replace(">", "")
        strValue = strValue.Replace("<", "")
        strValue = strValue.Replace("=", "")
        ' The test runs before trimming and matches only a lowercase "like" at index 0;
        ' GET_QryEle's values are already trimmed and lowercased, so they match. Right then drops
        ' exactly those four letters.
        If strValue.IndexOf(LCase("Like")) = 0 Then strValue = Right(strValue, strValue.Length - 4)
        Return G_objService.SB_MyTrim(strValue)
    End Function
#End Region


#Region "将查询条件置入数据库查询集(字典集合)"
    ''' <summary>
    ''' Splits a WHERE fragment on " and " into column-to-condition pairs. For example, "a.no =
    ''' '051' and b.dt &gt;= '1'" gives "a.no" -&gt; "= '051'" and "b.dt" -&gt; "&gt;= '1'". The
    ''' value keeps its operator for Replace_Operator to strip. A part with no recognised operator
    ''' is dropped, and a column that appears twice keeps its last condition.
    ''' </summary>
    Private Function GET_QryEle(ByVal strAttSQL As String) As Dictionary(Of String, String)

        Dim di_Result As New Dictionary(Of String, String)

        '得到符合标准的条件素集合
        Dim strwhere As String
        '得到符合标准的分隔符位置
        Dim i As Integer
        Dim objAtt() As String

        If strAttSQL = "" Then Return di_Result

        ' Lowercasing here is why Page_Load looks up "foreigncurrency" and "auxiliary" in
        ' lowercase.
        strAttSQL = LCase(strAttSQL)

        ' Splits only on " and " with a space on each side, so an "and" next to a parenthesis or
        ' line break does not separate conditions. Empty pieces are discarded.
        objAtt = strAttSQL.Split(New String() {" and "}, StringSplitOptions.RemoveEmptyEntries)

        For Each strwhere In objAtt
            ' Two-character operators are tried before their one-character parts, so "a.amt >= 5"
            ' is split at ">=" and not at "=".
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
            ' Tried last, so "like" decides the split only for a part with no comparison operator.
            i = strwhere.LastIndexOf("like")
            If i >= 0 Then
                di_Result(G_objService.SB_MyTrim(strwhere.Substring(0, i))) = G_objService.SB_MyTrim(strwhere.Substring(i))
                Continue For
            End If
        Next
        Return di_Result
    End Function


#End Region

    ''' <summary>
    ''' 制作表头：EXCEL数据接收部分
    ''' </summary>
    Private Function _GETInitCaption() As String
        Dim strResult As String = ""

        ' Builds twenty-two columns: level, code, name and currency, then opening, current and
        ' closing amounts, each as debit original, debit, credit original and credit, then six
        ' auxiliary columns.
        strResult = strResult & "科目级次[1000/0]"
        strResult = strResult & ",科目编码[1500/0]"
        strResult = strResult & ",科目名称[3500/0]"
        strResult = strResult & ",币制[1000/2]"
        strResult = strResult & ",期初借方原币发生金额[1800/1]"
        strResult = strResult & ",期初借方发生金额[1800/1]"
        strResult = strResult & ",期初贷方原币发生金额[1800/1]"
        strResult = strResult & ",期初贷方发生金额[1800/1]"

        strResult = strResult & ",本期借方原币发生金额[1800/1]"
        strResult = strResult & ",本期借方发生金额[1800/1]"
        strResult = strResult & ",本期贷方原币发生金额[1800/1]"
        strResult = strResult & ",本期贷方发生金额[1800/1]"

        strResult = strResult & ",期末借方原币发生金额[1800/1]"
        strResult = strResult & ",期末借方发生金额[1800/1]"
        strResult = strResult & ",期末贷方原币发生金额[1800/1]"
        strResult = strResult & ",期末贷方发生金额[1800/1]"

        strResult = strResult & ",利润中心辅助[2000/2]"
        strResult = strResult & ",往来辅助[3500/2]"
        strResult = strResult & ",分公司辅助[2000/2]"
        strResult = strResult & ",部门辅助[2000/2]"
        strResult = strResult & ",人员辅助[2000/2]"
        strResult = strResult & ",项目辅助[2000/2]"
        Return strResult
    End Function

    ''' <summary>
    ''' Builds the caption without auxiliary columns. bIsForeignCurrency adds the currency column
    ''' and an original-currency amount before each debit and credit amount, in _GETInitCaption's
    ''' order. The amounts here carry 2000 where _GETInitCaption has 1800.
    ''' </summary>
    Private Function _GETNOAvxiliary(ByVal bIsForeignCurrency As Boolean) As String
        Dim strResult As String = ""
        strResult = strResult & "科目级次[1000/0]"
        strResult = strResult & ",科目编码[1500/0]"
        strResult = strResult & ",科目名称[3500/0]"
        strResult = strResult & If(bIsForeignCurrency, ",币制[1000/2]", "")
        strResult = strResult & If(bIsForeignCurrency, ",期初借方原币发生金额[2000/1]", "")
        strResult = strResult & ",期初借方发生金额[2000/1]"
        strResult = strResult & If(bIsForeignCurrency, ",期初贷方原币发生金额[2000/1]", "")
        strResult = strResult & ",期初贷方发生金额[2000/1]"

        strResult = strResult & If(bIsForeignCurrency, ",本期借方原币发生金额[2000/1]", "")
        strResult = strResult & ",本期借方发生金额[2000/1]"
        strResult = strResult & If(bIsForeignCurrency, ",本期贷方原币发生金额[2000/1]", "")
        strResult = strResult & ",本期贷方发生金额[2000/1]"

        strResult = strResult & If(bIsForeignCurrency, ",期末借方原币发生金额[2000/1]", "")
        strResult = strResult & ",期末借方发生金额[2000/1]"
        strResult = strResult & If(bIsForeignCurrency, ",期末贷方原币发生金额[2000/1]", "")
        strResult = strResult & ",期末贷方发生金额[2000/1]"
        Return strResult
    End Function

End Class
