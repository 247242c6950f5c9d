Namespace Global.Tatium.AWWMSMain
    ''' <summary>A stock import bill (table WMSTsImpStkMain, key ImpStkMainID): the head under which opening stock of a customer is loaded into a warehouse.</summary>
    Public Class WMSTsImpStkMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSTsImpStkMain", "ImpStkMainID")
        End Sub

        Public Property ImpStkMainID As Integer
        Public Property ImpStkMainFlowNo As String = ""
        Public Property ImpStkMainCode As String = ""
        Public Property ImpMainType As Integer
        Public Property ImpMainStatus As Integer
        Public Property ImpMainNote As String = ""
        Public Property CustomerNo As String = ""
        Public Property WareHouseNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property ConfirmFlag As Integer
        Public Property ConfirmDate As Date
        Public Property ConfirmPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
    End Class
End Namespace
