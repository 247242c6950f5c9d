' Draws the same five-slot location-status donut as FormLCStatus, but for a warehouse number
' written into the SQL and with a Type request value choosing a branch. Page_Load reads Type, and
' DrawBloodPressurePre then sets up the pre chart and adds the series from
' GetBloodPressureDataPre. That function rereads Type and Title and opens an ODBC connection. It
' has PrcBloodPressurePre count statuses into one row, then turns the five counts into labelled,
' coloured elements through SetColor. PrcBloodPressurePre can also narrow rows by the hour of
' DataRecvDate, keyed by its lType argument.
Imports System.Data
Imports System.Web
Imports AWSystenTableDLL
Imports System.Data.Odbc
Imports AWSysBase
Imports AWWebSvrCtl


Imports System.Array
Imports System.Math
Imports System.String
Imports dotnetCHARTING

Public Class LCPressurePic
    Inherits SysPageBase
    ''' <summary>
    ''' Extra SQL that Page_Load hands to the query; it is placed between the warehouse test and the
    ''' hour filter.
    ''' </summary>
    Public newsql As String = ""
    Public lType As Integer
    Public strTitle As String = ""
    Dim oSvc As New SysServer

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Set during Init, so the inherited flag is in place before Page_Load runs.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lType = G_objService.SB_MyVal(Request.Item("Type"))
        ' The branches hold no statements, so every Type value reaches DrawBloodPressurePre the
        ' same way; Type only matters inside GetBloodPressureDataPre.
        Select Case lType
            Case 1 '压入
            Case 2 '压出
            Case 3 '托盘
        End Select
        Call DrawBloodPressurePre(newsql)
    End Sub

    Sub DrawBloodPressurePre(ByVal drawsql_pre As String)
        '生成Chart对象
        pre.ImageFormat = ImageFormat.Png
        ' Rendered PNG images are written into this folder.
        pre.TempDirectory = "ChartImages"

        '图表尺寸
        pre.Width = 500
        pre.Height = 300

        '图表的类型
        pre.Type = ChartType.Donut
        pre.Series.Type = SeriesType.Donut
        pre.DefaultSeries.Type = SeriesType.Bar
        pre.Series.Name = "Average"

        '增加数据
        pre.SeriesCollection.Add(GetBloodPressureDataPre(drawsql_pre))

        pre.DefaultSeries.DefaultElement.ShowValue = True
        pre.ShadingEffect = True
        pre.Use3D = False
        pre.DefaultSeries.DefaultElement.Transparency = 20

        pre.PieLabelMode = PieLabelMode.InsideWithLines
    End Sub

    Function GetBloodPressureDataPre(ByVal getsql_pre As String) As SeriesCollection
        ' Type and Title are read from the request here. A Type other than 1, 2 or 3 falls through
        ' the Select below and leaves the series with no elements.
        lType = G_objService.SB_MyVal(Request.Item("Type"))
        strTitle = G_objService.SB_MyTrim(Request.Item("Title"))
        Dim sConnString As String = oSvc.Sys_ConnString(0)

        Dim conn As New OdbcConnection(sConnString)

        ' Open sits before Try, so a failed Open skips the Finally; once the connection is open,
        ' it is closed after the series collection is built.
        conn.Open()
        Try

        Dim get_DataTable As New DataTable()
        Dim temp_count As Double

        Dim temp_SerColl As New SeriesCollection()
        Dim temp_Ser As New Series()

        temp_Ser.Name = strTitle
        ' All three cases run identical steps. Each passes 0 as the period code, which matches no
        ' case in PrcBloodPressurePre, so no hour filter is applied to any of them.
        Select Case lType
            Case 1 '压入
                temp_Ser.DefaultElement.Color = System.Drawing.Color.Red
                get_DataTable = PrcBloodPressurePre(conn, getsql_pre, 0)
                For k = 0 To 4
                    Dim temp_Element As New Element()

                    ' Rows(0) exists because PrcBloodPressurePre adds its single counter row even
                    ' when no location matches; column k pairs with SetColor case k.
                    temp_Element.YValue = get_DataTable.Rows(0).Item(k)
                    Call SetColor(temp_Element, k)
                    temp_Ser.Elements.Add(temp_Element)
                Next
            Case 2 '压出
                temp_Ser.DefaultElement.Color = System.Drawing.Color.Red
                get_DataTable = PrcBloodPressurePre(conn, getsql_pre, 0)
                For k = 0 To 4
                    Dim temp_Element As New Element()

                    temp_Element.YValue = get_DataTable.Rows(0).Item(k)
                    Call SetColor(temp_Element, k)
                    temp_Ser.Elements.Add(temp_Element)
                Next
            Case 3 '托盘
                temp_Ser.DefaultElement.Color = System.Drawing.Color.Red
                get_DataTable = PrcBloodPressurePre(conn, getsql_pre, 0)
                For k = 0 To 4
                    Dim temp_Element As New Element()

                    temp_Element.YValue = get_DataTable.Rows(0).Item(k)
                    Call SetColor(temp_Element, k)
                    temp_Ser.Elements.Add(temp_Element)
                Next
        End Select

        temp_SerColl.Add(temp_Ser)

        Return temp_SerColl
        Finally
        conn.Close()
        End Try
    End Function

    Function PrcBloodPressurePre(ByVal oConn_pre As OdbcConnection, ByVal addsql_pre As String, ByVal lType As Integer) As DataTable
        Dim temp_DataTable As New DataTable()

        temp_DataTable.Columns.Add("M_1", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_2", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_3", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_4", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_5", Type.GetType("System.Double"))

        Dim strWhere As String = ""
        ' Period codes select hour bands on DataRecvDate: 1 keeps hours 8 to 11, 2 keeps 12 to 17
        ' and 3 keeps 18 onward. Any other code, including the 0 passed by
        ' GetBloodPressureDataPre, adds nothing. A record received at 07:30 falls in no band.
        Select Case lType
            Case 1
                strWhere = " And (DATEPART(Hour,DataRecvDate)>=8 And DATEPART(Hour,DataRecvDate)<12)"
            Case 2
                strWhere = " And (DATEPART(Hour,DataRecvDate)>=12 And DATEPART(Hour,DataRecvDate)<18)"
            Case 3
                strWhere = " And DATEPART(Hour,DataRecvDate)>=18 "
        End Select
        ' The warehouse number is part of the text, addsql_pre follows it and strWhere comes last,
        ' so both must start with their own connector; the command has no parameters.
        Dim str_sql As String = "Select LCStatus from MTLocation Where WareHouseNo='00028'" & addsql_pre & strWhere
        Dim ds_cmd As New OdbcCommand(str_sql, oConn_pre)
        Dim get_DataReader As OdbcDataReader

        get_DataReader = ds_cmd.ExecuteReader()
        Try

        Dim new_DataRow As DataRow
        ' Counters start at 0 so that the first increment adds to a number instead of DBNull.
        new_DataRow = temp_DataTable.NewRow()
        new_DataRow(0) = 0
        new_DataRow(1) = 0
        new_DataRow(2) = 0
        new_DataRow(3) = 0
        new_DataRow(4) = 0

        Dim sutat As Double = -1

        Dim liIdx As Integer = 0

        ' Statuses 0, 1, 3 and 4 go to their own slot, 100 goes to slot 2 and any other value is
        ' skipped. For example, statuses 1,1,100,4,9 give 0,2,1,0,1. A NULL status cannot convert
        ' to Double and raises an exception.
        While get_DataReader.Read
            sutat = get_DataReader.GetValue(0)
            If sutat = 0 Then
                liIdx = 0
            ElseIf sutat = 1 Then
                liIdx = 1
            ElseIf sutat = 3 Then
                liIdx = 3
            ElseIf sutat = 4 Then
                liIdx = 4
            ElseIf sutat = 100 Then
                liIdx = 2
            Else
                Continue While
            End If
            new_DataRow(liIdx) = new_DataRow(liIdx) + 1
        End While

        ' The row is added once, after reading. Finally closes the reader, and the table is
        ' returned outside the Try.
        temp_DataTable.Rows.Add(new_DataRow)

        Finally
        get_DataReader.Close()
        End Try

        Return temp_DataTable
    End Function

    ''' <summary>
    ''' Index 0 to 4 selects the name and RGB color: 0 green, 1 pink-red, 2 yellow, 3 grey, 4 red.
    ''' Any other index leaves the element untouched.
    ''' </summary>
    Sub SetColor(ByVal set_element As Element, ByVal set_int As Integer)
        Select Case set_int
            Case 0
                '可用库位
                set_element.Name = "可用库位"
                set_element.Color = Drawing.Color.FromArgb(0, 255, 0)
            Case 1
                '已用库位
                set_element.Name = "已用库位"
                set_element.Color = Drawing.Color.FromArgb(254, 46, 100)
            Case 2
                '已配库位
                set_element.Name = "已配库位"
                set_element.Color = Drawing.Color.FromArgb(255, 255, 0)
            Case 3
                '保留库位
                set_element.Name = "保留库位"
                set_element.Color = Drawing.Color.FromArgb(132, 132, 132)
            Case 4
                '损坏库位
                set_element.Name = "损坏库位"
                set_element.Color = Drawing.Color.FromArgb(255, 0, 0)
        End Select
    End Sub

End Class
