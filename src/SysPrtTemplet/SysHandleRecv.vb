Namespace Global.SysPrtTemplet.SysHandle
    ''' <summary>
    ''' A request of the handheld client as HandleOperate receives it:
    ''' &lt;MethodPara&gt;&lt;OPType&gt;n&lt;/OPType&gt;&lt;Name Value="..." /&gt;...&lt;/MethodPara&gt;,
    ''' with the address the client reaches the site at (BaseURL).
    ''' </summary>
    Public Class SysHandleRecv
        Protected m_objService As AWSysBase.SysServer

        ''' <summary>scheme://host[:port] and the application path the request came to.</summary>
        Public Property BaseURL As String = ""
        ''' <summary>The operation asked for (MethodPara/OPType); 0 before a request is loaded.</summary>
        Public Property OPType As Integer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Reads a request; False when it is no MethodPara document.</summary>
        Public Function MakeXMLLoad(ByVal strXML As String) As Boolean
            OPType = 0
            Dim oDoc As New System.Xml.XmlDocument
            Try
                oDoc.LoadXml(strXML)
            Catch ex As System.Xml.XmlException
                Return False
            End Try
            Dim oRoot As System.Xml.XmlNode = oDoc.SelectSingleNode("MethodPara")
            If oRoot Is Nothing Then Return False
            Dim oNode As System.Xml.XmlNode = oRoot.SelectSingleNode("OPType")
            If oNode IsNot Nothing Then OPType = CInt(m_objService.SB_MyVal(oNode.InnerText))
            Return True
        End Function
    End Class
End Namespace
