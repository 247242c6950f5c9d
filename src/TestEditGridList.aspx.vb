''' <summary>
''' On every load, including postbacks, hands the query control's SQL to the edit grid.
''' </summary>
Public Class TestEditGridList
    Inherits AWWebSvrCtl.SysPageBase

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The cast exposes the grid's AttSQL property.
        CType(CtlEditGrid1, AWWebSvrCtl.CustomControls.CtlListHTML).AttSQL = CtlQuery1.GetQrySQL()
    End Sub

End Class
