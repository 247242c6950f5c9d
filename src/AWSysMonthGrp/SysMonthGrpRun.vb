Namespace Global.AWSysMonthGrp
    ''' <summary>
    ''' A month report (SysMonthGrp, MonthGrpIdx): the rows of a list definition (FormListIndex)
    ''' summed by a key column (KeyField) and by the month of a date column (DateField), the value
    ''' summed being ValueField; the login's right condition of form PrvFormIdx limits the rows.
    ''' Its month list (SysMonthList) is the columns a page shows it in: caption and width.
    ''' </summary>
    Public Class SysMonthGrpRun
        Protected m_objService As AWSysBase.SysServer
        Private m_oGrp As DataRow
        Private ReadOnly m_oCols As New List(Of KeyValuePair(Of String, Integer))

        Public Property ErrorMessage As String = ""

        ''' <summary>
        ''' The last month data (LoadMonthData): a row per key and year, as the grids give rows
        ''' (&lt;rows&gt;&lt;row&gt;&lt;c_0&gt;..&lt;/c_0&gt;..&lt;/row&gt;&lt;/rows&gt;): c_0 the key, c_1 the year,
        ''' c_2..c_13 the sums of January to December, c_14 the year's total.
        ''' </summary>
        Public Property MonthData As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Reads month report lMonthGrpIdx and its month list; False when there is no such report.</summary>
        Public Function LoadMonthList(ByVal lMonthGrpIdx As Integer) As Boolean
            ErrorMessage = ""
            m_oGrp = Nothing
            m_oCols.Clear()
            Dim oGrp As DataTable = m_objService.DB_CmdTable("Select * From SysMonthGrp Where MonthGrpIdx=?", lMonthGrpIdx)
            If oGrp.Rows.Count = 0 Then
                ErrorMessage = "SysMonthGrp: no month report " & lMonthGrpIdx
                Return False
            End If
            m_oGrp = oGrp.Rows(0)
            For Each oRow As DataRow In m_objService.DB_CmdTable("Select Caption, Width From SysMonthList Where MonthGrpIdx=? Order By ColIndex", lMonthGrpIdx).Rows
                m_oCols.Add(New KeyValuePair(Of String, Integer)(m_objService.SB_MyTrim(oRow(0)), CInt(m_objService.SB_MyVal(oRow(1)))))
            Next
            Return True
        End Function

        ''' <summary>The captions of the month list for a list view (lType 0): "caption[width/2],...".</summary>
        Public Function GetListviewCaption(ByVal lType As Integer) As String
            Return String.Join(",", m_oCols.Select(Function(c) c.Key & "[" & c.Value & "/2]"))
        End Function

        ''' <summary>
        ''' Sums month report lMonthGrpIdx over its list's rows with strAttSQL ("And ...") added, into
        ''' MonthData. False (and ErrorMessage) when the report or its list fails.
        ''' </summary>
        Public Function LoadMonthData(ByVal lMonthGrpIdx As Integer, ByVal strAttSQL As String) As Boolean
            MonthData = ""
            If Not LoadMonthList(lMonthGrpIdx) Then Return False
            Dim lPrvFormIdx As Integer = CInt(m_objService.SB_MyVal(m_oGrp("PrvFormIdx")))
            If lPrvFormIdx > 0 Then
                Dim strPrv As String = m_objService.PV_GetFormAttSQL(lPrvFormIdx)
                If strPrv.Length > 0 Then strAttSQL &= If(strPrv.TrimStart().StartsWith("And ", StringComparison.OrdinalIgnoreCase), " " & strPrv, " And (" & strPrv & ")")
            End If
            Dim oList As New AWSysBase.SysFormList
            oList.SetService(m_objService)
            Dim oRows As DataTable = Nothing
            If Not oList.GetDataTableList(CInt(m_objService.SB_MyVal(m_oGrp("FormListIndex"))), strAttSQL, oRows, 0, False) Then
                ErrorMessage = oList.ErrorMessage
                Return False
            End If
            Dim strKey As String = m_objService.SB_MyTrim(m_oGrp("KeyField")), strDate As String = m_objService.SB_MyTrim(m_oGrp("DateField")), strValue As String = m_objService.SB_MyTrim(m_oGrp("ValueField"))
            If Not (oRows.Columns.Contains(strKey) AndAlso oRows.Columns.Contains(strDate) AndAlso oRows.Columns.Contains(strValue)) Then
                ErrorMessage = "SysMonthGrp " & lMonthGrpIdx & ": the list has no " & strKey & ", " & strDate & " or " & strValue
                Return False
            End If
            Dim oSums As New SortedDictionary(Of String, Double())
            For Each oRow As DataRow In oRows.Rows
                Dim strDay As String = m_objService.SB_MyTrim(oRow(strDate))
                If Not IsDate(strDay) Then Continue For
                Dim dtDay As Date = CDate(strDay)
                Dim strRow As String = m_objService.SB_MyTrim(oRow(strKey)) & vbTab & dtDay.Year
                If Not oSums.ContainsKey(strRow) Then oSums(strRow) = New Double(12) {}
                oSums(strRow)(dtDay.Month - 1) += m_objService.SB_MyVal(oRow(strValue))
                oSums(strRow)(12) += m_objService.SB_MyVal(oRow(strValue))
            Next
            Dim oData As New DataTable
            For i As Integer = 0 To 14
                oData.Columns.Add("c" & i, GetType(String))
            Next
            For Each oSum In oSums
                Dim aVal As New List(Of Object)(oSum.Key.Split(vbTab(0)))
                aVal.AddRange(oSum.Value.Select(Function(d) CObj(d.ToString(Globalization.CultureInfo.InvariantCulture))))
                oData.Rows.Add(aVal.ToArray())
            Next
            MonthData = AWSysBase.SysFormList.TableXML(oData)
            Return True
        End Function
    End Class
End Namespace
