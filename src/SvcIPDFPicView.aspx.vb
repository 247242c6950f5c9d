#Region " 系统引用 "
Option Strict Off
Option Explicit On
Imports system.IO
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.Page

Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.HtmlControls

#End Region

Public Class SvcIPDFPicView
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' Only a positive value makes PrvCheck load an order bill and run the object-level permission
    ''' check on it.
    ''' </summary>
    Public lOBLID As Integer
    Public lHBLID As Integer
    Public lOutID As Integer
    Public lFromType As Integer '20 为可以返回的从列表中调出的,0没有返回

    Public DateTypeNo As String = "0"
    Private strMainkey As String
#Region "Window 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents DataList1 As System.Web.UI.WebControls.DataList
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()
        m_bCheckLogin = False

    End Sub

#End Region

    Protected WithEvents Ctllistview1 As AWWebSvrCtl.CustomControls.CtlListView

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        Dim strWhere As String = ""

        ' The trimmed Mainkey request value is the only filter input and is bound as the single
        ' query parameter below.
        strMainkey = G_objService.SB_MyTrim(Request("Mainkey"))

        ' ODBC parameters are positional, so this "?" takes the first parameter added to the
        ' command, whatever name it is given.
        strWhere = " CRMPic.orderPicID=?"


        Dim dTable As New DataTable()
        ' The PicFileName filter keeps only rows ending in one of the listed image or PDF
        ' extensions, so other attachments for the same key never reach the list.
        Dim strSQL As String = "Select * from CRMPic where  " & strWhere & "   and (PicFileName like '%.gif' or PicFileName like '%.pdf'  or PicFileName like '%.bmp' or PicFileName like '%.jpeg' or PicFileName like '%.psd'or PicFileName like '%.jpg' or PicFileName like '%.png')"


        Dim oConn As New Odbc.OdbcConnection(G_objService.Sys_ConnString(0))
        Try
            ' A failed Open is swallowed here; Fill opens a closed connection itself, so a
            ' connection error then surfaces from Fill instead.
            oConn.Open()
        Catch ex As Exception
        End Try

        Dim oCmd As New Odbc.OdbcCommand
        oCmd.Connection = oConn
        oCmd.CommandType = CommandType.Text
        oCmd.CommandText = strSQL
        ' A Nothing key is sent as an empty string, so a missing Mainkey yields a query rather
        ' than an unbound parameter.
        oCmd.Parameters.AddWithValue("?", If(strMainkey, ""))

        Dim odbAdpTable As New Odbc.OdbcDataAdapter
        odbAdpTable.SelectCommand = oCmd
        Dim ds As New DataSet()

        Try
            odbAdpTable.Fill(ds, "PicPath")
        Finally
            ' Disposing in Finally releases the connection even when Fill throws.
            oConn.Dispose()
        End Try


        ' With no DataMember set, the DataList binds to the DataSet's first table, the "PicPath"
        ' result.
        Me.DataList1.DataSource = ds
        Me.DataList1.DataBind()


        Exit Sub
    End Sub
    Private Sub PrvCheck()
        PageChkPrvForm(Ctllistview1.FormIndex, Nothing, Ctllistview1)
        If lOBLID > 0 Then
            Dim objBill As New AWSvcMain.SvcOrderBill
            objBill.SetService(G_objService)
            Dim iRet As Integer
            ' The object check and button changes run only when the bill loads; otherwise only the
            ' form-level check above applies.
            If objBill.LoadFromDB(lOBLID) = True Then
                '只有自己的订单才能修改
                iRet = PageChkPrvObject(AWSysBase.SysConst.PrvObjectConstants.PrvObjOrderBill, objBill)
                Ctllistview1.DoNewUpdate = PrvButtonExcept(Ctllistview1.DoNewUpdate, AWSysBase.SysConst.PrvOperatorConstants.PrvOpAddNew)
                If m_lPrvValue = AWSysBase.SysConst.PrvFormOperatorConstants.PrvFormOpOnlySelf Then
                    Ctllistview1.DoNewUpdate = PrvButtonEqual(1, AWSysBase.SysConst.PrvOperatorConstants.PrvOpAddNew)
                End If

            End If
        End If

    End Sub

    '将路径转化为网络路径
    Public Function GetPosition(ByVal path As String) As String
        ' For example "up\a.pdf" becomes "up/a.pdf", and the prefix is joined by plain
        ' concatenation with no separator added.
        path = Replace(path, "\", "/")
        Dim newpath As String
        ' The address of the uploaded pictures is a setting (system value 10209), as on the other picture pages.
        newpath = G_objService.DB_GetSystemValue(10209) & path
        Return newpath
    End Function

End Class
