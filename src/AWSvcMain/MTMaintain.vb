Namespace Global.AWSvcMain
    ''' <summary>
    ''' An entry of a simple code table (a maintain type of SysMaintainType whose key field is
    ''' MainNo): its number, names, sub number, standard code, valid flag and note. The table is the
    ''' one the maintain type names, so MaintainType is set (after SetService) before a load or save.
    ''' </summary>
    Public Class MTMaintain
        Inherits AWSysBase.SysBusinessObject

        Private m_lMaintainType As Integer

        Public Sub New()
            MyBase.New("MTMaintain", "MainNo")
        End Sub

        ''' <summary>The maintain type (SysMaintainType.MaintainType): chooses the table.</summary>
        Public Property MaintainType As Integer
            Get
                Return m_lMaintainType
            End Get
            Set(ByVal value As Integer)
                m_lMaintainType = value
                If m_objService IsNot Nothing Then
                    SetTable(m_objService.MT_GetMaintainFieldName(value, 0), m_objService.MT_GetMaintainFieldName(value, 1))
                End If
            End Set
        End Property

        Public Property MainNo As String
        Public Property MainName As String
        Public Property SubNo As String
        Public Property SubName As String
        Public Property StandarCode As String
        Public Property ValidFlag As Integer
        Public Property Note As String

        ''' <summary>Reads the entry numbered strMainNo of the maintain type.</summary>
        Public Overloads Function LoadFromDB(ByVal strMainNo As String) As Boolean
            If Not TypeDefined() Then Return False
            Return LoadFromDBKey(strMainNo)
        End Function

        Public Overrides Function SaveToDB() As Boolean
            If Not TypeDefined() Then Return False
            Return MyBase.SaveToDB()
        End Function

        Private Function TypeDefined() As Boolean
            If m_objService Is Nothing OrElse m_objService.MT_GetMaintainFieldName(m_lMaintainType, 0).Length = 0 Then
                ErrorMessage = "MTMaintain: no maintain type " & m_lMaintainType
                Return False
            End If
            Return True
        End Function
    End Class
End Namespace
