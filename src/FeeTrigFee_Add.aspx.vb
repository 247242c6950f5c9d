''' <summary>
''' Page class built on SysPageBase that holds public integer fields and an SQL string; its load
''' handler runs no code.
''' </summary>
Public Class BMSFeeMatchCheck
    Inherits AWWebSvrCtl.SysPageBase

    Public lFromType As Int32
    Public lOBLID As Int32
    Public lHBLID As Int32
    Public lTruckBillID As Int32
    Public lInMainID As Int32
    Public lOutMainID As Int32
    Public strAttSQL As String = ""
    Public lAccountID As Int32
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Always returns False, the Boolean default, because nothing assigns a return value.
    ''' </summary>
    Private Function ChangeText(ByVal txtText As String) As Boolean
    End Function


End Class
