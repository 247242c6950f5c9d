Namespace Global.SysPrtTemplet.SysHandle
    ''' <summary>The answer to a handheld request: &lt;XMLMethodRet&gt;&lt;Result&gt;1|0&lt;/Result&gt;&lt;ErrMsg&gt;...&lt;/ErrMsg&gt;&lt;/XMLMethodRet&gt;.</summary>
    Public Class SysHandleSend
        ''' <summary>
        ''' Defaults to False, so an answer whose Result is never set reports failure as 0.
        ''' </summary>
        Public Property Result As Boolean
        Public Property ErrMsg As String = ""

        Public Function MakeRetXML() As String
            Dim oDoc As New System.Xml.XmlDocument
            Dim oRoot As System.Xml.XmlElement = oDoc.CreateElement("XMLMethodRet")
            ' AppendChild returns the node it added, so InnerText lands on the new Result element;
            ' True is written as 1 and False as 0.
            oRoot.AppendChild(oDoc.CreateElement("Result")).InnerText = If(Result, "1", "0")
            oRoot.AppendChild(oDoc.CreateElement("ErrMsg")).InnerText = ErrMsg
            oDoc.AppendChild(oRoot)
            Return oDoc.OuterXml
        End Function
    End Class
End Namespace
