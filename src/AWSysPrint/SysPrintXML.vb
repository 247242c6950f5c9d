Imports System.Xml

Namespace Global.AWSysPrint
    ''' <summary>
    ''' The data of a print as XML, for the print templates: SysPrtTemplet (PrtType, PrtTempletIdx) holds the print's
    ''' MainSQL, in which @MainKey@, @OtherInt@ and @OtherStr@ stand for the caller's values and to which the caller's
    ''' condition is added. The answer is
    ''' &lt;PrintData PrtType=".." PrtTempletIdx=".." MainKey=".."&gt;&lt;Row&gt;&lt;Column&gt;value&lt;/Column&gt;..&lt;/Row&gt;..&lt;/PrintData&gt;
    ''' (no rows for a print that is not defined).
    ''' </summary>
    Public Class SysPrintXML
        ''' <summary>
        ''' The server that runs both the template read and the print's own select; SetService must
        ''' set it before GetXMLPrint is called.
        ''' </summary>
        Private m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' Builds the root with the three identifying attributes first, so callers get the same
        ''' root whether or not the print is defined, then adds one Row element per result row.
        ''' </summary>
        Public Function GetXMLPrint(ByVal lPrtType As Integer, ByVal lPrtTempletIdx As Integer, ByVal lMainKey As Integer, ByVal strAttSQL As String,
                                    ByVal lOtherInt As Integer, ByVal strOtherStr As String) As String
            Dim oXML As New XmlDocument
            Dim oRoot As XmlElement = oXML.CreateElement("PrintData")
            oXML.AppendChild(oRoot)
            oRoot.SetAttribute("PrtType", lPrtType.ToString())
            oRoot.SetAttribute("PrtTempletIdx", lPrtTempletIdx.ToString())
            oRoot.SetAttribute("MainKey", lMainKey.ToString())
            Dim oDef As DataTable = m_objService.DB_CmdTable("Select MainSQL From SysPrtTemplet Where PrtType=? And PrtTempletIdx=?", lPrtType, lPrtTempletIdx)
            If oDef.Rows.Count = 0 Then Return oXML.OuterXml
            ' Held in the same order as the placeholder names matched below; appending "" turns a
            ' Nothing strOtherStr into an empty string.
            Dim aValues() As Object = {lMainKey, lOtherInt, strOtherStr & ""}
            Dim aArgs As New List(Of Object)
            ' Each placeholder occurrence, in any letter case, becomes ? and appends its value, so
            ' arguments follow textual order: "A=@MainKey@ Or B=@mainkey@" yields two ? with
            ' lMainKey passed twice.
            Dim strSQL As String = Regex.Replace(m_objService.SB_MyTrim(oDef.Rows(0)("MainSQL")), "@(MainKey|OtherInt|OtherStr)@",
                Function(m)
                    aArgs.Add(aValues(Array.IndexOf({"mainkey", "otherint", "otherstr"}, m.Groups(1).Value.ToLowerInvariant())))
                    Return "?"
                End Function, RegexOptions.IgnoreCase)
            ' The caller's condition follows the template text directly, so the template must end
            ' where such a condition can continue.
            Dim oTable As DataTable = m_objService.DB_CmdTable(strSQL & " " & strAttSQL, aArgs.ToArray())
            For Each oRow As DataRow In oTable.Rows
                Dim oRowNode As XmlElement = oXML.CreateElement("Row")
                oRoot.AppendChild(oRowNode)
                For Each oCol As DataColumn In oTable.Columns
                    Dim oValue As Object = oRow(oCol)
                    Dim strValue As String
                    ' Nulls give empty elements, dates a fixed 24-hour form, and other values
                    ' invariant-culture text, so the output does not vary with the server's
                    ' culture.
                    If IsDBNull(oValue) Then
                        strValue = ""
                    ElseIf TypeOf oValue Is Date Then
                        strValue = Format(oValue, "yyyy-MM-dd HH:mm:ss")
                    Else
                        strValue = Convert.ToString(oValue, Globalization.CultureInfo.InvariantCulture)
                    End If
                    ' EncodeLocalName turns column names that are not valid XML names, such as
                    ' ones with spaces, into escaped element names; InnerText escapes the value
                    ' itself.
                    oRowNode.AppendChild(oXML.CreateElement(XmlConvert.EncodeLocalName(oCol.ColumnName))).InnerText = strValue
                Next
            Next
            Return oXML.OuterXml
        End Function
    End Class
End Namespace
