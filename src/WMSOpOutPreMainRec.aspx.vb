Imports System.Data
Imports System.Web.UI

''' <summary>
''' Displays a single outbound pre-order record as read-only fields, found by a scanned barcode,
''' with its item lines in a grid below.
''' </summary>
Public Class WMSOpOutPreMainRec
	Inherits AWWebSvrCtl.SysPageBase

	''' <summary>
	''' Created new with each page instance, so nothing loaded into it carries over between
	''' requests; it must be given the service object before LoadFromDB is called.
	''' </summary>
	Public oOutPreMain As New Tatium.AWWMSMain.WMSOutPreMain
	Private Sub InitializeComponent()

	End Sub
	Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		InitializeComponent()
		' Set during Init so the base-page flag is already in place before the Load handler runs.
		m_bCheckLogin = False
	End Sub
	''' <summary>
	''' Runs on every request: looks up the barcode field, fills and shows the header controls when
	''' one record loads, hides them otherwise, and always rebinds the item grid, locks every
	''' control and clears the barcode box.
	''' </summary>
	Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim rstBarCode As ADODB.Recordset
		' The input is cut to its first 12 characters before quotes are doubled, so a typed
		' "ABCDEFGHIJKLMN" is matched as "ABCDEFGHIJKL". Any doubled quote is added after the cut
		' and does not count toward the 12.
		rstBarCode = G_objService.DB_ExecSelectSQL("Select OutPreMainID From WMSOutPreMain Where  OutPreBarCode<>'' and OutPreBarCode='" & Replace(Left(txtBarCode.Value, 12), "'", "''") & "'", False)
		' Only the first returned row is used if more than one record has the same barcode.
		If rstBarCode.EOF = False Then
			' SetService has to come before LoadFromDB, because the load reads through the service
			' set here.
			oOutPreMain.SetService(Me.G_objService)
			If oOutPreMain.LoadFromDB(rstBarCode.Fields(0).Value) Then
				VisibleTrue()
				ShowFrObj()
				' The grid query uses the ID from the loaded object, not the raw recordset value.
				SetDataByCustomer(oOutPreMain.OutPreMainID)
			Else
				VisibleFalse()
				' The error is kept in the page's message field and also written HTML-encoded into
				' the response.
				Me.m_strErrorMsg = "Load Data Error!" & oOutPreMain.ErrorMessage
				Response.Write(Server.HtmlEncode(oOutPreMain.ErrorMessage))
				' The grid is still rebound on this path, with -1 in place of a loaded ID.
				SetDataByCustomer(-1)
			End If
		Else
			VisibleFalse()
			SetDataByCustomer(-1)
		End If
		' Locking runs on every path, so the controls are read-only whether they are shown or
		' hidden.
		LockTrue()
		' Cleared only after the lookup above has read it, so the next submit starts with an empty
		' barcode box.
		txtBarCode.Value = ""
	End Sub
	''' <summary>
	''' Builds the item query for one pre-order ID and binds the result to grdMessage. The name
	''' refers to a customer, but the only filter is the pre-order ID.
	''' </summary>
	Public Sub SetDataByCustomer(ByVal lOutPreMainID As Integer)
		Dim strSQL As String
		strSQL = ""
		strSQL = "Select WMSOutPreItem.*,MTMaterial.MaterialNameE as MaterialNameE,CargoNo.MaterialNameC as CargoName from WMSOutPreItem,MTMaterial,WMSOutPreMain,MTMaterial As CargoNo "
		' Items join MTMaterial as an inner join, so an item is dropped when its cargo number has
		' no material row. The *= join to the CargoNo alias is an outer join, so CargoName comes
		' back null instead of the row being dropped.
		strSQL = strSQL & " where WMSOutPreMain.OutPreMainID=WMSOutPreItem.OutPreMainID  and MTMaterial.MaterialNo=WMSOutPreItem.OutPreItemCargoNo And WMSOutPreItem.OutPreItemCargoNo *= CargoNo.MaterialNo "
		' The integer is put inside quotes, so ID 57 becomes '57' and -1 becomes '-1'.
		strSQL = strSQL & " and WMSOutPreItem.OutPreMainID='" & lOutPreMainID & "' "
		Dim MyTable As New DataTable
		Dim myConnection As New System.Data.Odbc.OdbcConnection(G_objService.Sys_ConnString(0))
		' Any exception from Open is caught and discarded, so execution always reaches Fill below.
		Try
			myConnection.Open()
		Catch myException As Exception
		End Try
		Dim myCommand As New System.Data.Odbc.OdbcCommand
		myCommand.Connection = myConnection
		myCommand.CommandType = CommandType.Text
		myCommand.CommandText = strSQL
		Dim adapter As New System.Data.Odbc.OdbcDataAdapter
		adapter.SelectCommand = myCommand
		Dim myDataSet As New DataSet
		Try
			' If the connection is still closed here, Fill opens and closes it itself. The table
			' gets the name "PicPath", and the grid binds to it as the first table in the DataSet.
			adapter.Fill(myDataSet, "PicPath")
		Finally
			' In Finally, so the connection is released even when Fill throws. Fill's exception
			' still propagates out of the method.
			myConnection.Dispose()
		End Try
		' Binding to the whole DataSet, with no DataMember set, makes the grid show its first
		' table.
		Me.grdMessage.DataSource = myDataSet
		Me.grdMessage.DataBind()
	End Sub
	''' <summary>
	''' Copies each header property of the loaded object into its matching control. It is only
	''' meaningful after LoadFromDB has succeeded.
	''' </summary>
	Private Sub ShowFrObj()
		txtOutPreMainFlowNo.Value = oOutPreMain.OutPreMainFlowNo
		txtOutPreMainCode.Value = oOutPreMain.OutPreMainCode
		dtOutPreMainDate.Value = oOutPreMain.OutPreMainDate
		txtOutPreMainTime.Value = oOutPreMain.OutPreMainTime
		nmOutPreMainQuantity.Value = oOutPreMain.OutPreMainQuantity
		ctOutPreMainStatus.Value = oOutPreMain.OutPreMainStatus
		txtOutPreMainNote.Value = oOutPreMain.OutPreMainNote
		mtOutPrePersonNo.Value = oOutPreMain.OutPrePersonNo
		mtDeparmentNo.Value = oOutPreMain.DepartmentNo
		mtPreBuyerNo.Value = oOutPreMain.PreBuyerNo
		mtPreOutCustomerNo.Value = oOutPreMain.PreOutCustomerNo
		mtOutWareHouseNo.Value = oOutPreMain.WareHouseNo
		ctOutPreMainType.Value = oOutPreMain.OutPreMainType
		nmOutPreMainPkgQty.Value = oOutPreMain.OutPreMainPkgQty
		mtMakingPersonNo.Value = oOutPreMain.MakingPersonNo
		dtMakingDate.Value = oOutPreMain.MakingDate
		txtOutPreContractCode.Value = oOutPreMain.OutPreContractCode
		txtPreSendAddr.Value = oOutPreMain.PreSendAddr
		dtOrderOutDate.Value = oOutPreMain.OrderOutDate
		mtVenderContactor.Value = oOutPreMain.VenderContactor
		txtVenderTel.Value = oOutPreMain.VenderTel
		txtVenderFax.Value = oOutPreMain.VenderFax
		txtVenderEmail.Value = oOutPreMain.VenderEmail
		mtCustomerContactor.Value = oOutPreMain.CustomerContactor
		txtCustomerTel.Value = oOutPreMain.CustomerTel
		txtCustomerFax.Value = oOutPreMain.CustomerFax
		txtCustomerEmail.Value = oOutPreMain.CustomerEmail
		mtBuyAgentNo.Value = oOutPreMain.BuyAgentNo
		mtBuyAgentContactor.Value = oOutPreMain.BuyAgentContactor
		txtBuyAgentTel.Value = oOutPreMain.BuyAgentTel
		txtBuyAgentFax.Value = oOutPreMain.BuyAgentFax
		txtBuyAgentEmail.Value = oOutPreMain.BuyAgentEmail
		txtPreBuyerName.Value = oOutPreMain.PreBuyerName
		txtVenderContactorName.Value = oOutPreMain.VenderContactorName
		txtBuyAgentName.Value = oOutPreMain.BuyAgentName
		txtBuyAgentContactorName.Value = oOutPreMain.BuyAgentContactorName
		txtTruckCompanyName.Value = oOutPreMain.TruckCompanyName
		txtCustomerCode.Value = oOutPreMain.CustomerCode
		txtTransportCode.Value = oOutPreMain.TransportCode
		txtOutPreMainOrder.Value = oOutPreMain.OutPreMainOrder
		txtOutPreBarCode.Value = oOutPreMain.OutPreBarCode
	End Sub
	''' <summary>
	''' Hides the same 41 controls that ShowFrObj fills. When a header field is added, it must go
	''' into ShowFrObj, both visibility methods and LockTrue, or it will be skipped on some paths.
	''' </summary>
	Private Sub VisibleFalse()
		txtOutPreMainFlowNo.Visible = False
		txtOutPreMainCode.Visible = False
		dtOutPreMainDate.Visible = False
		txtOutPreMainTime.Visible = False
		nmOutPreMainQuantity.Visible = False
		ctOutPreMainStatus.Visible = False
		txtOutPreMainNote.Visible = False
		mtOutPrePersonNo.Visible = False
		mtDeparmentNo.Visible = False
		mtPreBuyerNo.Visible = False
		mtPreOutCustomerNo.Visible = False
		mtOutWareHouseNo.Visible = False
		ctOutPreMainType.Visible = False
		nmOutPreMainPkgQty.Visible = False
		mtMakingPersonNo.Visible = False
		dtMakingDate.Visible = False
		txtOutPreContractCode.Visible = False
		txtPreSendAddr.Visible = False
		dtOrderOutDate.Visible = False
		mtVenderContactor.Visible = False
		txtVenderTel.Visible = False
		txtVenderFax.Visible = False
		txtVenderEmail.Visible = False
		mtCustomerContactor.Visible = False
		txtCustomerTel.Visible = False
		txtCustomerFax.Visible = False
		txtCustomerEmail.Visible = False
		mtBuyAgentNo.Visible = False
		mtBuyAgentContactor.Visible = False
		txtBuyAgentTel.Visible = False
		txtBuyAgentFax.Visible = False
		txtBuyAgentEmail.Visible = False
		txtPreBuyerName.Visible = False
		txtVenderContactorName.Visible = False
		txtBuyAgentName.Visible = False
		txtBuyAgentContactorName.Visible = False
		txtTruckCompanyName.Visible = False
		txtCustomerCode.Visible = False
		txtTransportCode.Visible = False
		txtOutPreMainOrder.Visible = False
		txtOutPreBarCode.Visible = False
	End Sub
	''' <summary>
	''' Mirror of VisibleFalse over the same controls. It is called only after a record has loaded.
	''' </summary>
	Private Sub VisibleTrue()
		txtOutPreMainFlowNo.Visible = True
		txtOutPreMainCode.Visible = True
		dtOutPreMainDate.Visible = True
		txtOutPreMainTime.Visible = True
		nmOutPreMainQuantity.Visible = True
		ctOutPreMainStatus.Visible = True
		txtOutPreMainNote.Visible = True
		mtOutPrePersonNo.Visible = True
		mtDeparmentNo.Visible = True
		mtPreBuyerNo.Visible = True
		mtPreOutCustomerNo.Visible = True
		mtOutWareHouseNo.Visible = True
		ctOutPreMainType.Visible = True
		nmOutPreMainPkgQty.Visible = True
		mtMakingPersonNo.Visible = True
		dtMakingDate.Visible = True
		txtOutPreContractCode.Visible = True
		txtPreSendAddr.Visible = True
		dtOrderOutDate.Visible = True
		mtVenderContactor.Visible = True
		txtVenderTel.Visible = True
		txtVenderFax.Visible = True
		txtVenderEmail.Visible = True
		mtCustomerContactor.Visible = True
		txtCustomerTel.Visible = True
		txtCustomerFax.Visible = True
		txtCustomerEmail.Visible = True
		mtBuyAgentNo.Visible = True
		mtBuyAgentContactor.Visible = True
		txtBuyAgentTel.Visible = True
		txtBuyAgentFax.Visible = True
		txtBuyAgentEmail.Visible = True
		txtPreBuyerName.Visible = True
		txtVenderContactorName.Visible = True
		txtBuyAgentName.Visible = True
		txtBuyAgentContactorName.Visible = True
		txtTruckCompanyName.Visible = True
		txtCustomerCode.Visible = True
		txtTransportCode.Visible = True
		txtOutPreMainOrder.Visible = True
		txtOutPreBarCode.Visible = True
	End Sub
	''' <summary>
	''' Sets Locked on the same controls so they display values without taking edits. Page_Load
	''' calls it on every request, whether a record was found or not.
	''' </summary>
	Private Sub LockTrue()
		txtOutPreMainFlowNo.Locked = True
		txtOutPreMainCode.Locked = True
		dtOutPreMainDate.Locked = True
		txtOutPreMainTime.Locked = True
		nmOutPreMainQuantity.Locked = True
		ctOutPreMainStatus.Locked = True
		txtOutPreMainNote.Locked = True
		mtOutPrePersonNo.Locked = True
		mtDeparmentNo.Locked = True
		mtPreBuyerNo.Locked = True
		mtPreOutCustomerNo.Locked = True
		mtOutWareHouseNo.Locked = True
		ctOutPreMainType.Locked = True
		nmOutPreMainPkgQty.Locked = True
		mtMakingPersonNo.Locked = True
		dtMakingDate.Locked = True
		txtOutPreContractCode.Locked = True
		txtPreSendAddr.Locked = True
		dtOrderOutDate.Locked = True
		mtVenderContactor.Locked = True
		txtVenderTel.Locked = True
		txtVenderFax.Locked = True
		txtVenderEmail.Locked = True
		mtCustomerContactor.Locked = True
		txtCustomerTel.Locked = True
		txtCustomerFax.Locked = True
		txtCustomerEmail.Locked = True
		mtBuyAgentNo.Locked = True
		mtBuyAgentContactor.Locked = True
		txtBuyAgentTel.Locked = True
		txtBuyAgentFax.Locked = True
		txtBuyAgentEmail.Locked = True
		txtPreBuyerName.Locked = True
		txtVenderContactorName.Locked = True
		txtBuyAgentName.Locked = True
		txtBuyAgentContactorName.Locked = True
		txtTruckCompanyName.Locked = True
		txtCustomerCode.Locked = True
		txtTransportCode.Locked = True
		txtOutPreMainOrder.Locked = True
		txtOutPreBarCode.Locked = True
	End Sub

End Class
