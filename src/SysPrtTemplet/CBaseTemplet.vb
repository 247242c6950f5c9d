Namespace Global.SysPrtTemplet
    ''' <summary>
    ''' A print template read from its data (SysPrtFile.TempletData): &lt;Templet PaperWidth="210" PaperHeight="297"&gt;..,
    ''' the paper in millimetres.
    ''' </summary>
    Public Class CBaseTemplet
        Private m_objService As AWSysBase.SysServer
        Private m_oTemplet As System.Xml.XmlElement

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Reads the template: False when strData is not one.</summary>
        Public Function MakeLoadTemplet(ByVal strData As String) As Boolean
            Dim oXML As New System.Xml.XmlDocument
            Try
                oXML.LoadXml(strData & "")
            Catch ex As System.Xml.XmlException
                Return False
            End Try
            If oXML.DocumentElement.Name <> "Templet" Then Return False
            m_oTemplet = oXML.DocumentElement
            Return True
        End Function

        ''' <summary>The template's paper (millimetres).</summary>
        Public Function MakePaperSize() As System.Drawing.SizeF
            Return New System.Drawing.SizeF(CSng(m_objService.SB_MyVal(m_oTemplet.GetAttribute("PaperWidth"))), CSng(m_objService.SB_MyVal(m_oTemplet.GetAttribute("PaperHeight"))))
        End Function
    End Class
End Namespace
