' Loads the car bill whose key is m_lKeyID and, when that bill has a car type number, the matching
' container type. When the key is zero or the bill fails to load, neither object is loaded.
Imports Tatium.AWTruckMain
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class TMSSubCarCapacity
    Inherits AWWebSvrCtl.SysPageBase
    Public oCarBill As New TrkCarBill '主操作表对象
    Public oCarType As New AWSvcMain.MTContainerType

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCarBill.SetService(G_objService)
        oCarType.SetService(G_objService)
        If m_lKeyID > 0 Then
            If oCarBill.LoadFromDB(m_lKeyID) Then
                If oCarBill.CarTypeNo.Length > 0 Then
                    oCarType.LoadFromDB(oCarBill.CarTypeNo)
                End If
            End If
        End If
    End Sub

End Class
