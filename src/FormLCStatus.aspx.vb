' Counts the storage locations of one warehouse by their LCStatus value and draws the five counts
' as a donut chart on the pre control. Page_Load calls DrawLCStatus, which sets the chart's look
' and takes its one series from GetLCStatusDataPre. That function opens an ODBC connection and has
' PrcLCStatusPre tally the statuses into a one-row table. It then turns each of the five columns
' into an element whose label and color come from SetColor. The Title request value names the
' series.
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

Public Class FormLCStatus
    Inherits SysPageBase
    ''' <summary>
    ''' Page_Load passes this into the location query as extra SQL; nothing on this page assigns it
    ''' after its declaration.
    ''' </summary>
    Public newsql As String = ""
    Public lType As Integer
    Public strTitle As String = ""
    Dim oSvc As New SysServer

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Set during Init, so the inherited flag is in place before Page_Load builds the chart.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call DrawLCStatus(newsql)
    End Sub

    Sub DrawLCStatus(ByVal drawsql_pre As String)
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
        pre.SeriesCollection.Add(GetLCStatusDataPre(drawsql_pre))

        ' Element defaults are set after the data is added; each slice shows its count as its
        ' value label.
        pre.DefaultSeries.DefaultElement.ShowValue = True
        pre.ShadingEffect = True
        pre.Use3D = False
        pre.DefaultSeries.DefaultElement.Transparency = 20

        ' Slice labels sit inside the donut with connecting lines.
        pre.PieLabelMode = PieLabelMode.InsideWithLines
    End Sub

    Function GetLCStatusDataPre(ByVal getsql_pre As String) As SeriesCollection
        ' The request's Title value becomes the series name shown on the chart.
        strTitle = G_objService.SB_MyTrim(Request.Item("Title"))
        Dim sConnString As String = oSvc.Sys_ConnString(0)

        Dim conn As New OdbcConnection(sConnString)

        ' Open sits before Try, so a failed Open throws without reaching the Finally; once the
        ' connection is open, Finally closes it after the return value is built.
        conn.Open()
        Try

        Dim get_DataTable As New DataTable()
        Dim temp_count As Double

        Dim temp_SerColl As New SeriesCollection()
        Dim temp_Ser As New Series()

        temp_Ser.Name = strTitle
        temp_Ser.DefaultElement.Color = System.Drawing.Color.Red

        ' PrcLCStatusPre adds exactly one row, so Rows(0) exists even when no location matches; in
        ' that case all five counts are 0.
        get_DataTable = PrcLCStatusPre(conn, getsql_pre, 0)

        ' Column k becomes element k and SetColor(k) gives it its label and color, so column order
        ' must match SetColor's cases. For example, counts 2,1,1,0,0 give green 2, pink-red 1,
        ' yellow 1, grey 0 and red 0.
        For k = 0 To 4
            Dim temp_Element As New Element()

            temp_Element.YValue = get_DataTable.Rows(0).Item(k)
            Call SetColor(temp_Element, k)
            temp_Ser.Elements.Add(temp_Element)
        Next
        temp_SerColl.Add(temp_Ser)

        Return temp_SerColl
        Finally
            conn.Close()
        End Try
    End Function

    Function PrcLCStatusPre(ByVal oConn_pre As OdbcConnection, ByVal addsql_pre As String, ByVal lType As Integer) As DataTable
        Dim temp_DataTable As New DataTable()

        temp_DataTable.Columns.Add("M_1", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_2", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_3", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_4", Type.GetType("System.Double"))
        temp_DataTable.Columns.Add("M_5", Type.GetType("System.Double"))

        ' addsql_pre is joined straight after the warehouse test, so it must start with its own
        ' connector, such as " And ...".
        Dim str_sql As String = "Select LCStatus from MTLocation Where WareHouseNo=?" & addsql_pre
        Dim ds_cmd As New OdbcCommand(str_sql, oConn_pre)
        ' ODBC binds parameters by position, not name, so this value fills the single ? above;
        ' any ? inside addsql_pre would need its parameter added after this one.
        ds_cmd.Parameters.AddWithValue("@WareHouseNo", G_objService.LG_GetParaStr(110))
        Dim get_DataReader As OdbcDataReader

        get_DataReader = ds_cmd.ExecuteReader()
        Try

        Dim new_DataRow As DataRow
        ' One row holds all five counters. Each starts at 0 so that the increments below add to a
        ' number rather than to DBNull.
        new_DataRow = temp_DataTable.NewRow()
        new_DataRow(0) = 0
        new_DataRow(1) = 0
        new_DataRow(2) = 0
        new_DataRow(3) = 0
        new_DataRow(4) = 0

        Dim sutat As Double = -1

        Dim liIdx As Integer = 0

        ' Each location row raises one counter: status 0 goes to slot 0, 1 to 1, 100 to 2, 3 to 3
        ' and 4 to 4. Any other status, such as 2 or 7, is skipped. For statuses 0,0,1,100,7 the
        ' row becomes 2,1,1,0,0. A NULL status cannot convert to Double and raises an exception.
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

        ' The row is added only after the loop. Finally closes the reader whether the loop
        ' finishes or throws.
        temp_DataTable.Rows.Add(new_DataRow)

        Return temp_DataTable
        Finally
            get_DataReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Maps a column index from 0 to 4 to the element's name and RGB color; any other index leaves
    ''' the element unchanged. Slot 2, which holds status 100, is yellow.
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
