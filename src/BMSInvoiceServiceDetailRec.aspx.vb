' Edits or creates one service detail row under an invoice, holding a plate number, a freight
' transport name, a transport type, and departure and arrival place texts. On first display of an
' existing record, Page_Load fills the form from the stored row. The save handler looks up place
' text for the chosen loading and delivery codes. It then either updates the reloaded row or fills
' a cleared one for the request's invoice, and saves it.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ObneNia.SysTools
Imports System.Data.OleDb

Public Class BMSInvoiceServiceDetailRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is built for every request, so the save handler loads the row again instead
    ''' of relying on Page_Load's copy.
    ''' </summary>
    Dim oSvcInvoiceServiceDetail As New AWSvcMain.SvcInvoiceServiceDetail
    Public strMsg As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        oSvcInvoiceServiceDetail.SetService(G_objService)

        ' Only the first request fills the controls; on postback they keep what the user posted.
        If Page.IsPostBack = False Then

            If m_lKeyID > 0 Then
                If oSvcInvoiceServiceDetail.LoadFromDB(m_lKeyID) = False Then
                    m_strErrorMsg = "数据加载失败！"
                    Exit Sub
                End If
                txtTransportNumberPlate.Value = oSvcInvoiceServiceDetail.TransportNumberPlate
                txtFreightTransName.Value = oSvcInvoiceServiceDetail.FreightTransName
                ctTransportType.Value = oSvcInvoiceServiceDetail.TransportType
            End If
        End If

        mtLoadProvinceNo.SelPara = "LoadingProvinceNo"
        mtLoadCityNo.SelPara = "LoadingCityNo"
        mtLoadAreaNo.SelPara = "LoadingAreaNo"
        mtDestProvinceNo.SelPara = "DeliveryProvinceNo"
        mtDestCityNo.SelPara = "DeliveryCityNo"
        mtDestAreaNo.SelPara = "DeliveryAreaNo"

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick


        ' Read from the query or form, and used only when m_lKeyID is not positive, to attach the
        ' new row to its invoice.
        Dim lInvoiceID As Integer = G_objService.SB_MyVal(Request("InvoiceID"))
        Dim strSQL As String = ""
        Dim strLoadSQL As String = ""
        Dim strDestSQL As String = ""
        Dim dtSelRecLoad As DataTable = Nothing
        Dim dtSelRecDest As DataTable = Nothing

        strSQL = ""
        strSQL += vbCrLf + "Select "
        ' Provinces with SubLevel 0 join the province name to the city name; others join it to the
        ' area name.
        strSQL += vbCrLf + "	Case When MTProvince.SubLevel = 0  Then MTProvince.ProvinceNameE + MTCity.CityNameC Else MTProvince.ProvinceNameE + MTArea.AreaNameC End 'Address'"
        strSQL += vbCrLf + "From "
        strSQL += vbCrLf + "	MTProvince "
        strSQL += vbCrLf + "	Left Join MTCity On MTProvince.ProvinceNo = MTCity.ProvinceNo"
        strSQL += vbCrLf + "	Left Join MTArea On MTCity.CityNo = MTArea.CityNo"
        strSQL += vbCrLf + "Where"

        ' Quotes are doubled so each code stays inside its literal. Since the Where tests columns
        ' from all three tables, a row comes back only when the province, city and area codes all
        ' match.
        strLoadSQL = strSQL + vbCrLf + "	MTProvince.ProvinceNo='" + Replace(mtLoadProvinceNo.Value, "'", "''") + "' "
        strLoadSQL += vbCrLf + "	And MTCity.CityNo='" + Replace(mtLoadCityNo.Value, "'", "''") + "'"
        strLoadSQL += vbCrLf + "	And MTArea.AreaNo='" + Replace(mtLoadAreaNo.Value, "'", "''") + "'"

        dtSelRecLoad = G_objService.DB_ExecSelectSQLTable(strLoadSQL, False)

        strDestSQL = strSQL + vbCrLf + "	MTProvince.ProvinceNo='" + Replace(mtDestProvinceNo.Value, "'", "''") + "' "
        strDestSQL += vbCrLf + "	And MTCity.CityNo='" + Replace(mtDestCityNo.Value, "'", "''") + "'"
        strDestSQL += vbCrLf + "	And MTArea.AreaNo='" + Replace(mtDestAreaNo.Value, "'", "''") + "'"
        dtSelRecDest = G_objService.DB_ExecSelectSQLTable(strDestSQL, False)


        Dim strLoadCity As String = ""
        Dim strDestCity As String = ""

        ' No matching row leaves the place text empty.
        If dtSelRecLoad.Rows.Count > 0 Then
            strLoadCity = G_objService.SB_MyTrim(dtSelRecLoad.Rows(0)("Address"))
        End If
        If dtSelRecDest.Rows.Count > 0 Then
            strDestCity = G_objService.SB_MyTrim(dtSelRecDest.Rows(0)("Address"))
        End If

        If m_lKeyID > 0 Then


            ' Reloading first means fields the form does not show keep their stored values when
            ' SaveToDB writes the row back.
            If oSvcInvoiceServiceDetail.LoadFromDB(m_lKeyID) = False Then
                m_strErrorMsg = "数据加载失败！"

                Exit Sub
            End If
            oSvcInvoiceServiceDetail.TransportNumberPlate = txtTransportNumberPlate.Value
            oSvcInvoiceServiceDetail.FreightTransName = txtFreightTransName.Value

            ' An empty lookup keeps the stored place instead of blanking it, whereas a new row
            ' takes the empty text.
            If strLoadCity <> "" Then
                oSvcInvoiceServiceDetail.DeparturePlace = strLoadCity
            End If
            If strDestCity <> "" Then
                oSvcInvoiceServiceDetail.ArrivePlace = strDestCity
            End If

            oSvcInvoiceServiceDetail.TransportType = ctTransportType.Value

        Else
            ' ClearData(False) resets the instance before it is filled as a new row with the fixed
            ' service type below.
            oSvcInvoiceServiceDetail.ClearData(False)

            oSvcInvoiceServiceDetail.InvoiceID = lInvoiceID
            oSvcInvoiceServiceDetail.InvoiceServiceType = "04"

            oSvcInvoiceServiceDetail.TransportType = ctTransportType.Value
            oSvcInvoiceServiceDetail.TransportNumberPlate = txtTransportNumberPlate.Value
            oSvcInvoiceServiceDetail.FreightTransName = txtFreightTransName.Value
            oSvcInvoiceServiceDetail.DeparturePlace = strLoadCity
            oSvcInvoiceServiceDetail.ArrivePlace = strDestCity

        End If

        If oSvcInvoiceServiceDetail.SaveToDB() = False Then
            m_strErrorMsg = "数据保存失败！"
        Else
            m_strErrorMsg = "保存成功！"
            ' Passes the saved row's key as text and the parent invoice as an InvoiceID=value
            ' pair.
            PageAfterSaveInit(CStr(oSvcInvoiceServiceDetail.ServiceDetailID), "InvoiceID=" & oSvcInvoiceServiceDetail.InvoiceID, 0)
        End If
    End Sub


End Class
