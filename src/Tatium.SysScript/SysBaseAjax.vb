Namespace Global.Tatium.SysScript
    ''' <summary>
    ''' The answer of an Ajax handler to the page that called it, as XML:
    ''' &lt;MethodRet&gt;&lt;IsOK&gt;1|0&lt;/IsOK&gt;&lt;ErrorMessage&gt;..&lt;/ErrorMessage&gt;&lt;RetPara Name=".." Value=".."/&gt;..&lt;/MethodRet&gt;
    ''' </summary>
    Public Class SysBaseAjax
        ''' <summary>
        ''' Starts True, so the answer reports success (IsOK 1) unless a handler sets it False.
        ''' </summary>
        Public Property IsOK As Boolean = True
        Public Property ErrorMessage As String = ""
        ''' <summary>
        ''' Kept in the order added; a name may appear more than once, and each entry becomes its
        ''' own RetPara node.
        ''' </summary>
        Private ReadOnly m_aParas As New List(Of KeyValuePair(Of String, String))

        ''' <summary>Adds a named value to the answer.</summary>
        Public Sub AddRetPara(ByVal strName As String, ByVal strValue As String)
            ' Appending an empty string turns Nothing into "", so every pair carries text for
            ' SetAttribute.
            m_aParas.Add(New KeyValuePair(Of String, String)(strName & "", strValue & ""))
        End Sub

        Public Function MakeRetXML() As String
            Dim oXML As New System.Xml.XmlDocument
            Dim oRoot As System.Xml.XmlElement = oXML.CreateElement("MethodRet")
            oXML.AppendChild(oRoot)
            oRoot.AppendChild(oXML.CreateElement("IsOK")).InnerText = If(IsOK, "1", "0")
            ' InnerText and SetAttribute escape characters such as < and &, so messages and values
            ' need no escaping by the caller.
            oRoot.AppendChild(oXML.CreateElement("ErrorMessage")).InnerText = ErrorMessage & ""
            For Each oPara As KeyValuePair(Of String, String) In m_aParas
                Dim oNode As System.Xml.XmlElement = oXML.CreateElement("RetPara")
                oNode.SetAttribute("Name", oPara.Key)
                oNode.SetAttribute("Value", oPara.Value)
                oRoot.AppendChild(oNode)
            Next
            Return oXML.OuterXml
        End Function
    End Class
End Namespace
