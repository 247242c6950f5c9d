Imports System.Xml

Namespace Global.AWSysBase
    Partial Public Class SysFormList
        ''' <summary>
        ''' Chart (shape) lShpIdx (SysShpForm) as XML into oXML: the rows of its list (FormListIndex, with strAttSQL added)
        ''' summed by its key column: &lt;Shape Index=".." Name=".."&gt;&lt;Item Name="key" Value="sum of the value column"&gt;..&lt;/Shape&gt;,
        ''' with bDetail each Item holding its rows (&lt;Row&gt;&lt;column&gt;text&lt;/column&gt;..&lt;/Row&gt;). False when the shape or its list fails.
        ''' </summary>
        Public Function GetXMLShape(ByVal bDetail As Boolean, ByVal lShpIdx As Integer, ByVal strAttSQL As String, ByRef oXML As XmlDocument) As Boolean
            ' Reads the shape's definition by index; if several rows match, only the first is
            ' used.
            Dim oDef As DataTable = m_objService.DB_CmdTable("Select ShapeFormName, FormListIndex, KeyField, ValueField From SysShpForm Where ShapeFormIndex=?", lShpIdx)
            ' An unknown shape sets ErrorMessage and returns False before oXML is replaced, so the
            ' caller's document stays as it was.
            If oDef.Rows.Count = 0 Then
                ErrorMessage = "SysShpForm: no shape " & lShpIdx
                Return False
            End If
            Dim oRows As DataTable = Nothing
            ' If the list can't be read, this returns False and oXML is left untouched.
            If Not GetDataTableList(CInt(oDef.Rows(0)("FormListIndex")), strAttSQL, oRows, 0, False) Then Return False
            Dim strKey As String = m_objService.SB_MyTrim(oDef.Rows(0)("KeyField"))
            Dim strValue As String = m_objService.SB_MyTrim(oDef.Rows(0)("ValueField"))
            ' oXML is replaced only after both the definition and the rows have been read.
            oXML = New XmlDocument
            Dim oRoot As XmlElement = oXML.CreateElement("Shape")
            oXML.AppendChild(oRoot)
            oRoot.SetAttribute("Index", lShpIdx.ToString())
            oRoot.SetAttribute("Name", m_objService.SB_MyTrim(oDef.Rows(0)("ShapeFormName")))
            ' Maps each trimmed key text to its Item element, so rows with the same key share one
            ' element, and Items appear in the order their keys first occur.
            Dim oItems As New Dictionary(Of String, XmlElement)
            For Each oRow As DataRow In oRows.Rows
                Dim strName As String = m_objService.SB_MyTrim(oRow(strKey))
                If Not oItems.ContainsKey(strName) Then
                    oItems(strName) = oXML.CreateElement("Item")
                    oItems(strName).SetAttribute("Name", strName)
                    oItems(strName).SetAttribute("Value", "0")
                    oRoot.AppendChild(oItems(strName))
                End If
                Dim oItem As XmlElement = oItems(strName)
                ' The Value attribute holds the running sum; for example, values 3 and 4.5 under
                ' one key give "7.5". Invariant culture keeps the decimal point independent of the
                ' locale.
                oItem.SetAttribute("Value", (m_objService.SB_MyVal(oItem.GetAttribute("Value")) + m_objService.SB_MyVal(oRow(strValue))).ToString(Globalization.CultureInfo.InvariantCulture))
                If bDetail Then
                    Dim oRowNode As XmlElement = oXML.CreateElement("Row")
                    oItem.AppendChild(oRowNode)
                    For Each oCol As DataColumn In oRows.Columns
                        ' EncodeLocalName turns a column name that is not a valid element name
                        ' into one, for example "Order No" into "Order_x0020_No".
                        oRowNode.AppendChild(oXML.CreateElement(XmlConvert.EncodeLocalName(oCol.ColumnName))).InnerText = m_objService.SB_MyTrim(oRow(oCol))
                    Next
                End If
            Next
            ' An empty list still returns True, with a Shape element that holds no Item.
            Return True
        End Function
    End Class
End Namespace
