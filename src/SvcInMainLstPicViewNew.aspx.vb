Imports System.Data.Odbc

''' <summary>
''' Lists the picture records of one related item from the CRMPic table and binds them to DataList1.
''' The PicType query value picks the filter column, and the Mainkey value fills that filter's
''' single parameter. The GetPosition overloads turn a stored file path into a display path with a
''' system-value prefix.
''' </summary>
Public Class SvcInMainLstPicViewNew
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents DataList1 As Global.System.Web.UI.WebControls.DataList
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents Ctllistview1 As Global.AWWebSvrCtl.CustomControls.CtlListView

    Public lPicType As Integer
    Public strCRMBaseNo As String
    Public strCRMAgreementNo As String
    Public strQuotedPriceCode, strVisitcode, strMainKey As String

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要删除或移动此行。
        InitializeComponent()
        m_bCheckLogin = False
    End Sub

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sSQL As String = "", sSQL2 As String
        ' PicType 1 filters on the base number, 2 on the quoted price code, 3 on the agreement
        ' number and 4 on the visit code; any other value leaves sSQL empty and no parameter is
        ' added.
        lPicType = CInt(G_objService.SB_MyVal(Request("PicType")))
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
        strQuotedPriceCode = G_objService.SB_MyTrim(Request("QuotedPriceCode"))
        strCRMAgreementNo = G_objService.SB_MyTrim(Request("CRMAgreement"))
        strVisitcode = G_objService.SB_MyTrim(Request("Visitcode"))
        strMainKey = G_objService.SB_MyTrim(Request("Mainkey"))

        If lPicType = 1 Then
            sSQL = "CRMPic.CRMBaseNo=?"
        ElseIf lPicType = 2 Then
            sSQL = "CRMPic.QuotedPriceCode=?"  '报价
        ElseIf lPicType = 3 Then
            sSQL = "CRMPic.CRMAgreementNo=?"
        ElseIf lPicType = 4 Then
            sSQL = "CRMPic.Visitcode=?"
        End If

        Dim DT As New DataTable

        ' The OR list keeps only file names ending in .gif, .bmp, .jpeg, .psd, .jpg or .png.
        sSQL2 = "Select * from CRMPic where  " & sSQL & "   and (PicFileName like '%.gif' or PicFileName like '%.bmp' or PicFileName like '%.jpeg' or PicFileName like '%.psd'or " _
                    & "PicFileName like '%.jpg' or PicFileName like '%.png'  )"

        Dim Conn As OdbcConnection = New OdbcConnection(G_objService.Sys_ConnString(0))
        Try
            Conn.Open()
        Catch ex As Exception

        End Try

        Dim oCmd As OdbcCommand
        oCmd = New OdbcCommand()
        oCmd.Connection = Conn
        oCmd.CommandType = CommandType.Text
        oCmd.CommandText = sSQL2
        If sSQL <> "" Then
            ' ODBC binds positional ? markers, so the name here is not matched; the value goes to
            ' the one ? in sSQL, and a null key is sent as "".
            oCmd.Parameters.AddWithValue("@MainKey", If(strMainKey, ""))
        End If

        Dim da As OdbcDataAdapter = New OdbcDataAdapter
        da.SelectCommand = oCmd
        '创建数据集
        Dim ds As DataSet = New DataSet

        Try
            ' The same query fills two tables; without a DataMember, DataList1 binds to the first
            ' one, PicPath.
            da.Fill(ds, "PicPath")
            da.Fill(ds, "PicFromType")
        Finally
            ' Closing in Finally releases the connection even when Fill throws.
            Conn.Close()
        End Try

        DataList1.DataSource = ds
        DataList1.DataBind()

    End Sub

    ''' <summary>
    ''' Backslashes become slashes before the prefix is added, so "pic\a.jpg" becomes the value of
    ''' 10209 followed by "pic/a.jpg".
    ''' </summary>
    Function GetPosition(ByVal path As String) As String
        path = Replace(path, "\", "/")
        Dim filepath As String
        filepath = G_objService.DB_GetSystemValue(10209) + path
        Return filepath
    End Function

    ''' <summary>
    ''' Unlike the one-argument overload, this trims the path and uses system value 10214 when
    ''' PicFromType is 3.
    ''' </summary>
    Function GetPosition(ByVal path As String, ByVal PicFromType As Integer) As String
        path = G_objService.SB_MyTrim(Replace(path, "\", "/"))

        Dim filepath As String
        If PicFromType = 3 Then
            filepath = G_objService.DB_GetSystemValue(10214) + path
        Else
            filepath = G_objService.DB_GetSystemValue(10209) + path
        End If

        Return filepath
    End Function

End Class
