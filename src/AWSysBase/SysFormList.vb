Namespace Global.AWSysBase
    ''' <summary>
    ''' The rows of a list definition (SysFormList, its fields in SysListDetail and SysDBField) for
    ''' callers without a list control: the definition's SQL with an added condition ("And ..."),
    ''' the login's right condition on the list and its order, as a table or as XML.
    ''' </summary>
    Public Class SysFormList
        Protected m_objService As SysServer
        Private m_lFormListIndex As Integer
        Private m_oDef As DataRow
        Private m_oCols As List(Of AWWebSvrCtl.CustomControls.CtlListCol)

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Reads list definition lFormListIndex and its fields (the login's own choice of them when he has one); False when there is none.</summary>
        Public Function LoadFormList(ByVal lFormListIndex As Integer) As Boolean
            ErrorMessage = ""
            m_oDef = Nothing
            Dim oDef As DataTable = m_objService.DB_CmdTable("Select ListSQL, KeyField, OrderSQL, FormListName From SysFormList Where FormListIndex=?", lFormListIndex)
            If oDef.Rows.Count = 0 Then
                ErrorMessage = "SysFormList: no list " & lFormListIndex
                Return False
            End If
            m_lFormListIndex = lFormListIndex
            m_oDef = oDef.Rows(0)
            m_oCols = AWWebSvrCtl.CustomControls.CtlListCol.Load(lFormListIndex, m_objService.LG_GetParaStr(SysConst.SysParaID_Emp))
            Return True
        End Function

        ''' <summary>
        ''' The rows of list lFormListIndex with strAttSQL added, into oTable: the key column, then a
        ''' column per field, named as the field (bCaption: as its caption), a constant as its name.
        ''' lTopCount above 0 keeps that many rows.
        ''' </summary>
        Public Function GetDataTableList(ByVal lFormListIndex As Integer, ByVal strAttSQL As String, ByRef oTable As DataTable, ByVal lTopCount As Integer, ByVal bCaption As Boolean) As Boolean
            If lFormListIndex <> m_lFormListIndex OrElse m_oDef Is Nothing Then
                If Not LoadFormList(lFormListIndex) Then Return False
            End If
            Dim strSQL As String = m_objService.SB_MyTrim(m_oDef("ListSQL")) & " " & strAttSQL
            Dim strPrv As String = m_objService.PV_GetFormAttSQL(lFormListIndex)
            If strPrv.Length > 0 Then strSQL &= If(strPrv.TrimStart().StartsWith("And ", StringComparison.OrdinalIgnoreCase), " " & strPrv, " And (" & strPrv & ")")
            If m_objService.SB_MyTrim(m_oDef("OrderSQL")).Length > 0 Then strSQL &= " Order By " & m_objService.SB_MyTrim(m_oDef("OrderSQL"))
            Dim oRows As DataTable = m_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oRows Is Nothing Then
                ErrorMessage = "SysFormList: list " & lFormListIndex & " failed"
                Return False
            End If
            Dim strKey As String = m_objService.SB_MyTrim(m_oDef("KeyField"))
            oTable = New DataTable
            oTable.Columns.Add(If(strKey.Length > 0, strKey, "MAINID"), GetType(String))
            For Each oCol In m_oCols
                Dim strName As String = If(bCaption, m_objService.DB_GetFieldCaption(oCol.DBFieldIndex), oCol.ColName)
                If strName.Length = 0 OrElse oTable.Columns.Contains(strName) Then strName = oCol.ColName & "_" & oCol.DBFieldIndex
                oTable.Columns.Add(strName, GetType(String))
            Next
            For Each oRow As DataRow In oRows.Rows
                If lTopCount > 0 AndAlso oTable.Rows.Count >= lTopCount Then Exit For
                Dim aVal(oTable.Columns.Count - 1) As Object
                aVal(0) = If(strKey.Length > 0 AndAlso oRows.Columns.Contains(strKey), m_objService.SB_MyTrim(oRow(strKey)), "")
                For i As Integer = 0 To m_oCols.Count - 1
                    aVal(i + 1) = m_oCols(i).CellText(oRow)
                Next
                oTable.Rows.Add(aVal)
            Next
            Return True
        End Function

        ''' <summary>
        ''' The rows of list lFormListIndex with strAttSQL added as XML, as a grid gives them:
        ''' &lt;rows&gt;&lt;row&gt;&lt;c_0&gt;key&lt;/c_0&gt;&lt;c_1&gt;..&lt;/c_1&gt;..&lt;/row&gt;&lt;/rows&gt;
        ''' (bWithKey False: the fields from c_0 on); "" when the list fails.
        ''' </summary>
        Public Function GetXMLList(ByVal lFormListIndex As Integer, ByVal strAttSQL As String, ByVal lTopCount As Integer, ByVal bWithKey As Boolean) As String
            Dim oTable As DataTable = Nothing
            If Not GetDataTableList(lFormListIndex, strAttSQL, oTable, lTopCount, False) Then Return ""
            If Not bWithKey Then oTable.Columns.RemoveAt(0)
            Return TableXML(oTable)
        End Function

        ''' <summary>A table as &lt;rows&gt;&lt;row&gt;&lt;c_0&gt;..&lt;/c_0&gt;..&lt;/row&gt;&lt;/rows&gt;.</summary>
        Public Shared Function TableXML(ByVal oTable As DataTable) As String
            Dim oDoc As New System.Xml.XmlDocument
            Dim oRoot As System.Xml.XmlElement = oDoc.CreateElement("rows")
            oDoc.AppendChild(oRoot)
            For Each oRow As DataRow In oTable.Rows
                Dim oElem As System.Xml.XmlElement = oDoc.CreateElement("row")
                For i As Integer = 0 To oTable.Columns.Count - 1
                    Dim oCell As System.Xml.XmlElement = oDoc.CreateElement("c_" & i)
                    oCell.InnerText = If(IsDBNull(oRow(i)), "", CStr(oRow(i)))
                    oElem.AppendChild(oCell)
                Next
                oRoot.AppendChild(oElem)
            Next
            Return oDoc.OuterXml
        End Function
    End Class
End Namespace
