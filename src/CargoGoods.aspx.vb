Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWFMSMain
Imports AWFMSMainBase
Imports AWSysBase
Imports AWSysBase.CLSDBImpExp

Public Class FMSVoyageNewsRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' SOI is created anew on every request, so Page_Load calls SetService on it before DoSave or
    ''' ShowFrObj use it.
    ''' </summary>
    Public SOI As AWFMSMain.SvcOrderFlightInfo = New AWFMSMain.SvcOrderFlightInfo()
    Public lMainKey As Integer
    Public lOrderBillID As Integer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(sender As System.Object, e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SOI.SetService(G_objService)
        ' lMainKey above zero means an existing record is edited; otherwise a new one is created
        ' under lOrderBillID.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        ' On first display the controls are filled from the loaded record, or from the fresh
        ' object when lMainKey is not positive; on postback they keep the posted values.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If SOI.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & SOI.ErrorMessage
                    Response.Write(SOI.ErrorMessage)
                End If
            Else
                Call ShowFrObj()
            End If
        Else

        End If
        ' These run on every request after the fill, so the two latest fields show parameter 101
        ' and the current time, overriding ShowFrObj and posted values; SaveToObj then stores them
        ' into the record.
        Me.mtLatestPersonNo.Value = G_objService.LG_GetParaStr(101)
        dtLatestDate.Value = Now()

        'Check Authority
        Call PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        ' For an existing record, the save reloads it with lock status before copying control
        ' values over it.
        If lMainKey > 0 Then
            SOI.SetService(G_objService)
            SOI.ObjStatus = SysConst.SysObjStatusConstants.SysObjStatusLock
            If SOI.LoadFromDB(lMainKey) Then
                ' ISVType receives the bill, the chosen voyage type and the record's own ID; if it
                ' rejects them, an alert is written and nothing is saved.
                If (Not SOI.ISVType(lOrderBillID, Me.ctVoyageType.Value, SOI.FlightInfoID)) Then
                    Response.Write("<script>alert('Save Data Error!" & SOI.ErrorMessage & "');</script>")
                    Exit Function
                End If
                Call Me.SaveToObj()
                If SOI.SaveToDB() = False Then
                    m_strErrorMsg = "Save Data Error!" & SOI.ErrorMessage
                Else
                    ' The parent dialog is told to close only after an existing record saves
                    ' successfully.
                    Response.Write("<script>parent.G_DialogClose();</script>")
                    PageAfterSaveInit(SOI.FlightInfoID, "", 0)
                End If


            End If

        Else
            SOI.SetService(G_objService)
            ' A new record passes 0 as its ID to ISVType, since it has none yet.
            If (Not SOI.ISVType(lOrderBillID, Me.ctVoyageType.Value, 0)) Then
                Response.Write("<script>alert('Save Data Error!" & SOI.ErrorMessage & "');</script>")
                Exit Function
            End If

            ' ClearData resets the object before the edit status and form values are applied;
            ' OrderBillID is set after SaveToObj to link the new row to the bill from the request.
            SOI.ClearData(False)
            SOI.ObjStatus = SysConst.SysObjStatusConstants.SysObjStatusEdit
            Call Me.SaveToObj()

            SOI.OrderBillID = lOrderBillID
            If SOI.SaveToDB() = False Then
                m_strErrorMsg = "Save Data Error!" & SOI.ErrorMessage
            Else

                PageAfterSaveInit(SOI.FlightInfoID, "", 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' ShowFrObj and SaveToObj map the same ten controls to the same properties in opposite
    ''' directions, so a field added to one needs adding to the other.
    ''' </summary>
    Private Sub ShowFrObj()

        Me.txtVessleName.Value = SOI.VessleName
        Me.txtVoyageNumber.Value = SOI.VoyageNumber
        Me.dtArriveDate.Value = SOI.ArriveDate
        Me.ctVoyageType.Value = SOI.VoyageType
        Me.mtLoadingPortNo.Value = SOI.LoadingPortNo
        Me.mtDeliveryPortNo.Value = SOI.DeliveryPortNo
        Me.CtVoyageSituation.Value = SOI.VoyageSituation
        Me.txtVoyageNote.Value = SOI.VoyageNote

        Me.mtLatestPersonNo.Value = SOI.LatestPersonNo
        Me.dtLatestDate.Value = SOI.LatestDate
    End Sub

    Private Sub SaveToObj()
        SOI.VessleName = Me.txtVessleName.Value

        SOI.VoyageNumber = Me.txtVoyageNumber.Value
        SOI.ArriveDate = Me.dtArriveDate.Value
        SOI.VoyageType = Me.ctVoyageType.Value
        SOI.LoadingPortNo = Me.mtLoadingPortNo.Value
        SOI.DeliveryPortNo = Me.mtDeliveryPortNo.Value
        SOI.VoyageSituation = Me.CtVoyageSituation.Value
        SOI.VoyageNote = Me.txtVoyageNote.Value

        SOI.LatestPersonNo = Me.mtLatestPersonNo.Value
        SOI.LatestDate = Me.dtLatestDate.Value
    End Sub

    Private Sub PrvCheck()

    End Sub

End Class
