Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' The part of an order a car carries (table TrkTransBill, key TrkTransBillID): the order
    ''' (OrderBillID) on the car bill (TrkCarBillID), its kind (TransBillType: 10 short haul, 12
    ''' trunk) and the totals of its transport items (TrkTransItem).
    ''' </summary>
    Public Class TrkTransBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkTransBill", "TrkTransBillID")
        End Sub

        Public Property TrkTransBillID As Integer
        Public Property TrkCarBillID As Integer
        Public Property OrderBillID As Integer
        Public Property CustomerNo As String = ""
        Public Property TransBillType As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

        ''' <summary>
        ''' Transport bill lTrkTransBillID takes the totals of its items (loaded quantity, weight and
        ''' volume, damaged and missing weight) and its car bill the loaded weight of its transport
        ''' bills (CarTotalWT).
        ''' </summary>
        Friend Shared Sub MakeSum(ByVal oService As AWSysBase.SysServer, ByVal lTrkTransBillID As Integer)
            oService.DB_CmdTable("Update TrkTransBill Set TransBillQty=t.Q, TransBillWT=t.W, TransBillVol=t.V, TansBillBadWT=t.BW, TransBillSmallWT=t.SW From (Select Sum(coalesce(TransItemQty,0)) Q, Sum(coalesce(TransItemWT,0)) W, Sum(coalesce(TransItemVol,0)) V, Sum(coalesce(TransItemBadWT,0)) BW, Sum(coalesce(TransItemSmallWT,0)) SW From TrkTransItem Where TrkTransBillID=?) t Where TrkTransBillID=?",
                                 lTrkTransBillID, lTrkTransBillID)
            oService.DB_CmdTable("Update TrkCarBill Set CarTotalWT=(Select Sum(coalesce(b.TransBillWT,0)) From TrkTransBill b Where b.TrkCarBillID=TrkCarBill.TrkCarBillID) Where TrkCarBillID=(Select TrkCarBillID From TrkTransBill Where TrkTransBillID=?)", lTrkTransBillID)
        End Sub
    End Class
End Namespace
