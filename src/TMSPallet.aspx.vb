' Code-behind for a page that views, creates and edits one pallet record. Each request binds a
' TrkPallet object to the shared service and takes the order bill ID from the request. On the
' first request it either loads an existing record or starts a new one, then copies the values
' into the form controls. The save button copies the form back into the object and writes it to
' the database. ShowFrObj and SaveToObj map the same sixteen fields in opposite directions, so a
' new field must be added to both.
Imports AWWebSvrCtl
Imports Tatium.AWTruckMain
Public Class TMSPalletRec
    Inherits SysPageBase
    ''' <summary>
    ''' A new object is built on every request, so nothing in it survives a postback except what the
    ''' form controls carry back.
    ''' </summary>
    Public oPallet As New TrkPallet


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oPallet.SetService(G_objService)
        ' This runs on postbacks too, so a new record saved later still carries the order bill ID.
        oPallet.OrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        ' Controls are filled only on the first request; refilling them on a postback would
        ' overwrite the user's edits.
        If Not IsPostBack Then
            ' A positive key means an existing record; zero or below takes the new-record branch.
            If m_lKeyID > 0 Then '查看或者是修改
                If oPallet.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oPallet.ErrorMessage
                End If
            Else
                '新增加一条数据...............
                oPallet.MakingDate = Now

                ShowFrObj()
            End If
        End If
        ctlTab1.FormPageIndex = 30011
        ctlTab1.TabPara(0) = oPallet.TrkPalletID
        ctlTab1.TabPara(1) = oPallet.OrderBillID
        m_lInputChkIdx = 40010
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then '更新
            ' Reloading first means SaveToObj overwrites only the form's fields on the stored
            ' record, not on an empty object.
            If oPallet.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oPallet.SaveToDB() Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Saved
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oPallet.ObjStatus)) & "Save Data Error!" + oPallet.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oPallet.ErrorMessage + "Key=" & m_lKeyID
            End If
        Else '新增
            SaveToObj()
            If oPallet.SaveToDB() Then
                ' For a new record, the ID created by SaveToDB is passed on to PageAfterSaveInit.
                PageAfterSaveInit(oPallet.TrkPalletID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oPallet.ErrorMessage
            End If

        End If

    End Sub
    Private Sub ShowFrObj()
        txtPalletFlowCode.Value = oPallet.PalletFlowCode
        txtPalletBarCode.Value = oPallet.PalletBarCode
        txtPalletCode.Value = oPallet.PalletCode
        txtLocationNo.Value = oPallet.LocationNo
        nmPalletPcsQty.Value = oPallet.PalletPcsQty
        txtPalletCargoNames.Value = oPallet.PalletCargoNames
        dtMakingDate.Value = oPallet.MakingDate
        mtMakingPersonNo.Value = oPallet.MakingPersonNo
        nmPalletWTQty.Value = oPallet.PalletWTQty
        ctCheckFlag.Value = oPallet.CheckFlag
        dtCheckDate.Value = oPallet.CheckDate
        mtCheckPersonNo.Value = oPallet.CheckPersonNo
        nmPalletVolQty.Value = oPallet.PalletVolQty
        ctOverFlag.Value = oPallet.OverFlag
        dtOverDate.Value = oPallet.OverDate
        mtOverPersonNo.Value = oPallet.OverPersonNo
    End Sub
    Private Sub SaveToObj()
        oPallet.PalletFlowCode = txtPalletFlowCode.Value
        oPallet.PalletBarCode = txtPalletBarCode.Value
        oPallet.PalletCode = txtPalletCode.Value
        oPallet.LocationNo = txtLocationNo.Value
        oPallet.PalletPcsQty = nmPalletPcsQty.Value
        oPallet.PalletCargoNames = txtPalletCargoNames.Value
        oPallet.MakingDate = dtMakingDate.Value
        oPallet.MakingPersonNo = mtMakingPersonNo.Value
        oPallet.PalletWTQty = nmPalletWTQty.Value
        oPallet.CheckFlag = ctCheckFlag.Value
        oPallet.CheckDate = dtCheckDate.Value
        oPallet.CheckPersonNo = mtCheckPersonNo.Value
        oPallet.PalletVolQty = nmPalletVolQty.Value
        oPallet.OverFlag = ctOverFlag.Value
        oPallet.OverDate = dtOverDate.Value
        oPallet.OverPersonNo = mtOverPersonNo.Value
    End Sub

End Class
