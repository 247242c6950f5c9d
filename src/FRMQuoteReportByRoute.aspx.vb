''' <summary>
''' Builds a cross-tab freight-rate report for the project given by the FRMProjectID request value.
''' A first query lists the distinct quote objects on that project's routes, and each object adds
''' one caption column and a SUM(CASE…) total of FreightRate, so two objects add two columns per
''' route row. The list captions are set on every load, but the list is idle on first display. On
''' postback, the grouped query is narrowed by the title, departure and destination filters (with
''' quotes doubled), copied row by row into a DataTable by each object's display name, and handed to
''' the list view.
''' </summary>
Public Class FRMQuoteReportByRoute
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strField As String = "项目流水[2000/0],项目名称[2500/0],起始地[1000/0],目的地[1000/0]"
        Dim strSelectField As String = ""
        Dim strCondition As String = ""
        If txtProjectTitle.Value.ToString.Length > 0 Then strCondition += " And ProjectTitle like '%" & Replace(txtProjectTitle.Value.ToString, "'", "''") & "%'"
        If txtDeparture.Value.ToString.Length > 0 Then strCondition += " And Departure like '%" & Replace(txtDeparture.Value.ToString, "'", "''") & "%'"
        If txtDestination.Value.ToString.Length > 0 Then strCondition += " And Destination like '%" & Replace(txtDestination.Value.ToString, "'", "''") & "%'"

        Dim lProjectID As Integer = CInt(G_objService.SB_MyVal(Request("FRMProjectID")))
        Dim strSQL As String = "select distinct MTObjectID,ObjectNameC from FRMQuote left join MTObject on FRMQuote.MTObjectID=MTObject.ObjectNo left join FRMRoute on FRMQuote.RouteID=FRMRoute.RouteID where FRMRoute.ProjectId='" & lProjectID & "' "
        Dim oDT As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        For i = 0 To oDT.Rows.Count - 1
            strField += "," & oDT.Rows(i)("ObjectNameC").ToString & "[2500/0]"
            strSelectField += ",SUM(CASE MTObjectID WHEN '" & Replace(oDT.Rows(i)("MTObjectID").ToString, "'", "''") & "' THEN FreightRate ELSE 0 END) as '" & Replace(oDT.Rows(i)("ObjectNameC").ToString, "'", "''") & "'"
        Next
        Ctllistview1.CaptionString = strField
        Ctllistview1.IsSort = True
        If IsPostBack = False Then
            Ctllistview1.Running = False
        Else
            Dim oQueryData As New DataTable
            Dim strSQLStr As String = ""
            oQueryData.Columns.Add("ProjectNo", Type.GetType("System.String"))
            oQueryData.Columns.Add("ProjectTitle", Type.GetType("System.String"))
            oQueryData.Columns.Add("Departure", Type.GetType("System.String"))
            oQueryData.Columns.Add("Destination", Type.GetType("System.String"))
            For k = 0 To oDT.Rows.Count - 1
                oQueryData.Columns.Add(oDT.Rows(k)("ObjectNameC").ToString, Type.GetType("System.String"))
            Next
            'SQL计算
            strSQLStr = "select ProjectNo,ProjectTitle,FRMRoute.Departure,FRMRoute.Destination"
            strSQLStr += strSelectField
            strSQLStr += " from FRMQuote left join FRMRoute on FRMQuote.RouteID=FRMRoute.RouteID left join FRMProject on FRMRoute.ProjectId=FRMProject.ProjectID left join MTObject on FRMQuote.MTObjectID=MTObject.ObjectNo "
            strSQLStr = strSQLStr & " where FRMRoute.ProjectId = " & lProjectID & strCondition
            strSQLStr += " group by ProjectNo,ProjectTitle,FRMRoute.Departure,FRMRoute.Destination"

            Dim oADOData As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQLStr, False)
            While oADOData.EOF = False
                Dim oDataRow As DataRow = oQueryData.NewRow
                oDataRow("ProjectNo") = G_objService.SB_MyTrim(oADOData.Fields("ProjectNo").Value)
                oDataRow("ProjectTitle") = G_objService.SB_MyTrim(oADOData.Fields("ProjectTitle").Value)
                oDataRow("Departure") = G_objService.SB_MyTrim(oADOData.Fields("Departure").Value)
                oDataRow("Destination") = G_objService.SB_MyTrim(oADOData.Fields("Destination").Value)
                For i = 0 To oDT.Rows.Count - 1
                    oDataRow(oDT.Rows(i)("ObjectNameC").ToString) = G_objService.SB_MyTrim(oADOData.Fields(oDT.Rows(i)("ObjectNameC").ToString).Value)
                Next
                oQueryData.Rows.Add(oDataRow)
                oADOData.MoveNext()
            End While
            If Not oQueryData Is Nothing Then Ctllistview1.SetData(oQueryData, False)
        End If
        Ctllistview1.DoNewUpdate = 544
    End Sub

End Class
