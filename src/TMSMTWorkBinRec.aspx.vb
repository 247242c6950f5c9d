' Edits one container type record and the materials that go with it. On the first request, the
' MainKey request value chooses the mode. A non-empty key loads the record into the form fields
' and fills the grid from TsMatContainer, and an empty key shows a blank form for a new record.
' Page_Load runs before the save button's handler, so strKey is refreshed from the request on
' every postback and BtnSave always sees the current key. Saving an existing record writes the
' form and then only the grid's last row. Saving a new record writes the form only.
Imports ADODB

Imports System.text.RegularExpressions
Imports AWWebSvrCtl.CustomControls
Imports AWSvcMain
Imports AWSysBase
Imports Tatium.AWTruckMain
Imports Tatium.AWTruckBase
Public Class TMSMTWorkBinRec
    Inherits AWWebSvrCtl.SysPageBase
    Public strKey As String
    ''' <summary>
    ''' Both business objects are created fresh on each request, and Page_Load gives them the shared
    ''' service before any other member uses them.
    ''' </summary>
    Public oContainertype As New AWSvcMain.MTContainerType
    Public oTsMatContainer As New Tatium.AWTruckMain.TsMatContainer
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oContainertype.SetService(G_objService)
        oTsMatContainer.SetService (G_objService)

        ' An empty key here means the page is creating a record, and every later branch tests its
        ' length.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If Page.IsPostBack = False  Then
            ' Assigned even when the key is empty, so ShowFrObj shows that same trimmed value in
            ' the number box.
            oContainertype.ContainerTypeNo = strKey
            If strKey.Length > 0 Then
                If oContainertype.LoadFromDB(strKey) = True Then
                    ' Locking the number box keeps the loaded key from being changed and then
                    ' saved over a different record.
                    txtContainerTypeNo.Locked = True
                    ShowFrObj()
                    ShowEditGridData()
                Else
                    ' On a failed load the fields and grid stay unfilled, and the message is both
                    ' kept for the page and written straight into the response.
                    m_strErrorMsg = "Load Data Error!" + oContainertype.ErrorMessage
                    Response.Write(oContainertype.ErrorMessage)
                End If
              
            Else
                ShowFrObj()
           
            End If

        Else
        End If
        ' These key-up hooks are attached on every request, including postbacks, so the
        ' client-side OnCheckAmount check stays active.
        nmConLength.AttEvents = "onkeyup|OnCheckAmount()"
        nmConWidth.AttEvents = "onkeyup|OnCheckAmount()"
        nmConHeight.AttEvents = "onkeyup|OnCheckAmount()"
        m_lInputChkIdx = 45859
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If strKey.Length > 0 Then
            ' The record is reloaded before SaveToObj so that properties the form does not cover
            ' keep their stored values when SaveToDB writes the object.
            If oContainertype.LoadFromDB(strKey) = True Then
                SaveToObj()
                If oContainertype.SaveToDB = True Then
                    ' Grid rows are written only after the container type itself saved.
                    SaveEditGridData()
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.objSaved
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(CInt(oContainertype.ObjStatus)) + "Save Data Error!" + oContainertype.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oContainertype.ErrorMessage + "Key=" + Convert.ToString(strKey)

            End If
        Else
            ' Only new records get this value, because the edit branch never sets ConInnerType and
            ' keeps whatever was loaded.
            oContainertype.ConInnerType = 2 '标记为容器范畴
            SaveToObj()
            If oContainertype.SaveToDB = True Then
                ' This branch hands the new number to PageAfterSaveInit and does not save any grid
                ' rows.
                PageAfterSaveInit(oContainertype.ContainerTypeNo, "", 0)
                txtContainerTypeNo.Locked = True
            Else
                m_strErrorMsg = "Save Data Error!" + oContainertype.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SaveToObj field for field, so a property added to one usually needs adding to the
    ''' other.
    ''' </summary>
    Private Sub ShowFrObj()
        txtContainerTypeNo.Value = oContainertype.ContainerTypeNo
        txtRemberCode.Value = oContainertype.RemberCode
        ctValidFlag.Value = oContainertype.ValidFlag
        txtContainerTypeNameC.Value = oContainertype.ContainerTypeNameC
        txtStandarCode.Value = oContainertype.StandarCode
        nmConCapacity.Value = oContainertype.ConCapacity
        nmConMaxWT.Value = oContainertype.ConMaxWT
        nmConWeight.Value = oContainertype.ConWeight
        nmConLength.Value = oContainertype.ConLength
        nmConWidth.Value = oContainertype.ConWidth
        nmConHeight.Value = oContainertype.ConHeight
        txtOuterLen.Value = oContainertype.OuterLen
        txtOuterWid.Value = oContainertype.OuterWid
        txtOuterHei.Value = oContainertype.OuterHei
        txtNote.Value = oContainertype.Note
        mtFatherNo.Value = oContainertype.FatherNo

    End Sub
    Private Sub SaveToObj()
        oContainertype.ContainerTypeNo = txtContainerTypeNo.Value
        oContainertype.RemberCode = txtRemberCode.Value
        oContainertype.ValidFlag = ctValidFlag.Value
        oContainertype.ContainerTypeNameC = txtContainerTypeNameC.Value
        oContainertype.StandarCode = txtStandarCode.Value
        oContainertype.ConCapacity = nmConCapacity.Value
        oContainertype.ConMaxWT = nmConMaxWT.Value
        oContainertype.ConWeight = nmConWeight.Value
        oContainertype.ConLength = nmConLength.Value
        oContainertype.ConWidth = nmConWidth.Value
        oContainertype.ConHeight = nmConHeight.Value
        oContainertype.OuterLen = txtOuterLen.Value
        oContainertype.OuterWid = txtOuterWid.Value
        oContainertype.OuterHei = txtOuterHei.Value
        oContainertype.Note = txtNote.Value
        oContainertype.FatherNo = mtFatherNo.Value


    End Sub
    Private Sub ShowEditGridData()
        Dim strSQL As String
        Dim rdoTmp As ADODB.Recordset
        Dim i As Integer
        ' Single quotes in the key are doubled so the value stays inside the SQL string literal.
        strSQL = "SELECT  *  FROM   TsMatContainer WHERE ContainerTypeNo ='" + strKey.Replace("'", "''") + "'"
        rdoTmp = G_objService.DB_ExecSelectSQL(strSQL, False)
        If rdoTmp.EOF = False Then

            ' The record count is read only after moving to the last row, and MoveFirst then
            ' rewinds for the loop.
            rdoTmp.MoveLast()
            Dim intRecordNum As Integer = rdoTmp.RecordCount
            rdoTmp.MoveFirst()

            ' For example, three stored rows fill grid rows 0 to 2.
            For i = 0 To intRecordNum - 1

                CtlGridEdit1.AddRow()
           
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("MaterialNo")) = G_objService.SB_MyTrim(rdoTmp.Fields("MaterialNo").Value)
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ConQty")) = G_objService.SB_MyVal(rdoTmp.Fields("ConQty").Value)
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")) = G_objService.SB_MyTrim(rdoTmp.Fields("ContainerTypeNo").Value)
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ValidFlag")) = G_objService.SB_MyVal(rdoTmp.Fields("ValidFlag").Value)
                CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("ConditionType")) = G_objService.SB_MyVal(rdoTmp.Fields("ConditionType").Value)
                rdoTmp.MoveNext()
            Next

            ' A blank row is then appended (row 3 in that example), and SaveEditGridData later
            ' reads it.
            CtlGridEdit1.AddRow()
    
        Else
            ' With no stored rows, the grid starts with one empty row instead.
            CtlGridEdit1.NewRowCount = 1
        End If
        rdoTmp.Close()
    End Sub

    Private Sub SaveEditGridData()
        Dim intRowIdx As Integer
        ' Only the last row is read. With three loaded rows plus the blank one, Rows is 4 and
        ' index 3 is used.
        intRowIdx = CtlGridEdit1.Rows - 1
        ' Each value is copied only when the grid has that column, which shows as a non-negative
        ' index.
        If CtlGridEdit1.CvtColNameToIdx("MaterialNo") >= 0 Then
            oTsMatContainer.MaterialNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("MaterialNo")))
        End If

        If CtlGridEdit1.CvtColNameToIdx("ConQty") >= 0 Then
            oTsMatContainer.ConQty = G_objService.SB_MyVal(CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("ConQty")))
        End If

        If CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo") >= 0 Then
            oTsMatContainer.ContainerTypeNo = G_objService.SB_MyTrim(CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")))
        End If

        If CtlGridEdit1.CvtColNameToIdx("ValidFlag") >= 0 Then
            oTsMatContainer.ValidFlag = CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("ValidFlag"))
        End If

        If CtlGridEdit1.CvtColNameToIdx("ConditionType") >= 0 Then
            oTsMatContainer.ConditionType = CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("ConditionType"))
        End If
        oTsMatContainer.MakingDate = Now()
        oTsMatContainer.MakingPersonNo = G_objService.LG_GetParaStr(101)

        ' A row with an empty container type number is not saved. After a save, a fresh blank row
        ' is appended so that the next save reads the new last row.
        If CtlGridEdit1.CellData(intRowIdx, CtlGridEdit1.CvtColNameToIdx("ContainerTypeNo")).ToString.Length > 0 Then
            oTsMatContainer.SaveToDB()
            CtlGridEdit1.AddRow()
        End If
    End Sub

    ''' <summary>
    ''' Runs the object-level check with the container type, then the form-level check, both with
    ''' argument 0.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oContainertype)
        Me.PageChkPrvForm(0)
    End Sub

End Class
