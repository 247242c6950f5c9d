Option Strict On
Option Explicit On 


Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports AWFinance.ConstFinance
Imports AWSysBase


''' <summary>
''' Page that lists the picture records of SvcOrderPic for one order bill, house bill, output record
''' or date type, then applies permission checks to the list control.
''' </summary>
Public Class TMSPicOrderShow
    Inherits AWWebSvrCtl.SysPageBase

    Public lOBLID As Integer
    Public lHBLID As Integer
    Public lOutID As Integer

    Public lFromType As Integer
    Public DateTypeNo As String = "0"

    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: 该方法调用是 ASP.NET Web 窗体设计器所必需的
        '不要使用代码编辑器修改它。
        '
        InitializeComponent()

        m_bCheckLogin = True
    End Sub

    Protected WithEvents Ctllistview1 As AWWebSvrCtl.CustomControls.CtlListView

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim poWhere As String = ""
        ' FromType picks the filter column: 0 uses OBLID, 1 uses HBLID, 2 to 6 match OutID against
        ' OutID1 to OutID5, and 7 filters by DateTypeNo.
        lFromType = CInt(G_objService.SB_MyVal(Me.Request.Item("FromType")))
        lOBLID = CInt(G_objService.SB_MyVal(Me.Request.Item("OBLID")))
        lHBLID = CInt(G_objService.SB_MyVal(Me.Request.Item("HBLID")))
        lOutID = CInt(G_objService.SB_MyVal(Me.Request.Item("OutID")))
        DateTypeNo = G_objService.SB_MyTrim(Me.Request.Item("DateTypeNo"))
        ' Example: FromType=3 with OutID=42 gives " SvcOrderPic.OutID2=42", because FromType n
        ' from 2 to 6 maps to OutID(n-1).
        If lFromType = 0 Then
            poWhere = " SvcOrderPic.OrderBillID=" & lOBLID
        Else
            If lFromType = 1 Then
                poWhere = " SvcOrderPic.HBillID=" & lHBLID
            Else
                If lFromType = 2 Then
                    poWhere = " SvcOrderPic.OutID1=" & lOutID
                Else
                    If lFromType = 3 Then
                        poWhere = " SvcOrderPic.OutID2=" & lOutID
                    Else
                        If lFromType = 4 Then
                            poWhere = " SvcOrderPic.OutID3=" & lOutID
                        Else
                            If lFromType = 5 Then
                                poWhere = " SvcOrderPic.OutID4=" & lOutID
                            Else
                                If lFromType = 6 Then
                                    poWhere = " SvcOrderPic.OutID5=" & lOutID
                                Else
                                    If lFromType = 7 Then
                                        ' This is the only branch that uses a placeholder; its
                                        ' value is bound to the command further down, only when
                                        ' FromType is 7.
                                        poWhere = " DateTypeNo=?"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Dim datatable As New DataTable
        ' The extension filter is ANDed after the chosen condition, so only rows whose PicFileName
        ' ends in one of the listed image extensions are returned.
        Dim sql As String = "Select * from SvcOrderPic where  " & poWhere & "   and (PicFileName like '%.gif' or PicFileName like '%.bmp' or PicFileName like '%.jpeg' or PicFileName like '%.psd'or PicFileName like '%.jpg' or PicFileName like '%.png')"
        Dim myconn As New System.Data.Odbc.OdbcConnection(G_objService.Sys_ConnString(0))
        Try
            myconn.Open()
        Catch ex As Exception
        End Try
        Dim sqlcom As New System.Data.Odbc.OdbcCommand
        sqlcom.Connection = myconn
        sqlcom.CommandType = CommandType.Text
        sqlcom.CommandText = sql
        If lFromType = 7 Then
            ' ODBC binds ? markers by position rather than by name, and If() turns a Nothing
            ' DateTypeNo into an empty string.
            sqlcom.Parameters.AddWithValue("DateTypeNo", If(DateTypeNo, String.Empty))
        End If
        Dim sqlda As New System.Data.Odbc.OdbcDataAdapter
        sqlda.SelectCommand = sqlcom
        Dim dsq As New DataSet
        ' Disposing the connection in Finally releases it whether Fill succeeds or throws.
        Try
            sqlda.Fill(dsq, "PicPath")
        Finally
            myconn.Dispose()
        End Try

        ' The DataSet holds a single table, named "PicPath" by the Fill call.
        Me.DataList1.DataSource = dsq
        Me.DataList1.DataBind()
        PrvCheck()
    End Sub
    ''' <summary>
    ''' The form-level check always runs, but the object-level check runs only when a positive OBLID
    ''' is given and that order bill loads.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvForm(Ctllistview1.FormIndex, Nothing, Ctllistview1)
        If lOBLID > 0 Then
            Dim oSvcBill As New AWSvcMain.SvcOrderBill
            oSvcBill.SetService(G_objService)
            If oSvcBill.LoadFromDB(lOBLID) Then
                '按客服责任人权限来判断
                PageChkPrvObject(1000002, oSvcBill)

                Ctllistview1.DoNewUpdate = PrvButtonExcept(Ctllistview1.DoNewUpdate, 2) '不准修改和删除
                ' A privilege value of 1 replaces the button mask set just above with 512.
                If m_lPrvValue = 1 Then
                    Ctllistview1.DoNewUpdate = 512
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Normalises backslashes to forward slashes and prefixes system value 10209, so "a\b.jpg"
    ''' becomes that value followed by "a/b.jpg".
    ''' </summary>
    Public Function GetPosition(ByVal path As String) As String
        path = Replace(path, "\", "/")
        Dim sString As String = G_objService.DB_GetSystemValue(10209) & path
        Return sString
    End Function

End Class
