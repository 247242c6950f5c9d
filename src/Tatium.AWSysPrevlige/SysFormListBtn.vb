Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A button of a list page (table SysFormListBtn).</summary>
    Public Class SysFormListBtn
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SysFormListBtn and key column FormListBtnID to SysBusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysFormListBtn", "FormListBtnID")
        End Sub

        Public Property FormListBtnID As Integer
        Public Property FormListIndex As Integer
        Public Property InnerType As Integer
        Public Property InnerIdx As Integer
        Public Property ListBtnType As Integer
        ''' <summary>
        ''' None of the string properties here has an initialiser, so on a new button BtnName,
        ''' FunctionBody and the rest are Nothing until set.
        ''' </summary>
        Public Property BtnName As String
        Public Property FunctionName As String
        ''' <summary>
        ''' FunctionBody, ServerBody and VisibleBody are held as text only; nothing in this class
        ''' reads or runs them.
        ''' </summary>
        Public Property FunctionBody As String
        Public Property BtnCaptionIdx As Integer
        Public Property BtnCaption As String
        Public Property BtnTitleIdx As Integer
        Public Property BtnTitle As String
        Public Property BtnWidth As String
        Public Property DisableType As Integer
        Public Property PrvLockType As Integer
        Public Property BtnNote As String
        Public Property OrderIdx As Integer
        Public Property ValidFlag As Integer
        Public Property PrvBtnValIdx As Integer
        Public Property PrvBtnBitIdx As Integer
        Public Property PrvShowFlag As Integer
        Public Property MatchIdx As Integer
        Public Property ServerBody As String
        Public Property VisibleBody As String
        ''' <summary>
        ''' This class never sets LatestDate; a new button has the default Date value until a caller
        ''' assigns it.
        ''' </summary>
        Public Property LatestDate As Date
    End Class
End Namespace
