' An ASP.NET page for editing one address record of an object, held in oTsObjAddress. On the first
' request it either loads the record named by the base-class key m_lKeyID or prepares a new one
' for the ObjNo query value, then copies the entity into the form with ShowFrObj. On save,
' SaveToObj copies the form back and the record is updated when a key exists, or inserted only if
' no matching address is already stored. ShowFrObj and SaveToObj map the same fields in opposite
' directions, so a field added to one must be added to the other.
Imports System.Web.UI
Imports AWSysBase.SysConst
Imports AWWebSvrCtl.SysPageBase
Imports AWSvcMain
Imports AWSysBase

Partial Class TsObjAddressRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Object number from the ObjNo query value, trimmed, read again on every request.
    ''' </summary>
    Dim strObjNo As String
    ''' <summary>
    ''' Address ID from the query string, used only when preparing a new record.
    ''' </summary>
    Dim lObjAddressID As Integer = 0

    ''' <summary>
    ''' A new entity is created on each request, so the save handler has to reload it from the
    ''' database itself.
    ''' </summary>
    Public oTsObjAddress As New AWSvcMain.TsObjAddress

    Protected WithEvents mtLatestPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As Global.AWWebSvrCtl.CustomControls.CtlDate

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here


        strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))
        lObjAddressID = CInt(G_objService.SB_MyVal(Request("ObjAddressID")))

        If Page.IsPostBack = False Then
            ViewState("VS_MyKey") = strObjNo

            Call oTsObjAddress.SetService(G_objService)
            ' m_lKeyID comes from the base page; a positive value means an existing record is
            ' being edited.
            If m_lKeyID > 0 Then
                If (oTsObjAddress.LoadFromDB(m_lKeyID) = True) Then
                    Call ShowFrObj()
                Else
                    ' The error is both kept in m_strErrorMsg and written straight to the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oTsObjAddress.ErrorMessage
                    Response.Write(oTsObjAddress.ErrorMessage)
                End If
            Else
                ' The defaults are set before the optional load of lObjAddressID, and the making
                ' date and person after it, so a new record is always stamped with today's date
                ' and the current user.
                oTsObjAddress.ValidFlag = 1
                oTsObjAddress.ObjectNo = strObjNo
                If lObjAddressID > 0 Then
                    oTsObjAddress.LoadFromDB(lObjAddressID)
                End If
                oTsObjAddress.MakingDate = Today
                oTsObjAddress.MakingPersonNo = G_objService.LG_GetParaStr(101)
                Call ShowFrObj()
                ' These run after ShowFrObj, so on a new record they override what it put in the
                ' address type and lock the contact and phone fields.
                ctAddressType.Value = 3
                mtAddressContact.Locked = True
                txtAddressTel.Locked = True
                txtAddressMobile.Locked = True

            End If

        Else

        End If 'end of postback

        ' Captions are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        m_lInputChkIdx = 45894

        mtCityNo.SelPara = "CityNo"
        mtProvinceNo.SelPara = "ProvinceNo"
        mtAreaNo.SelPara = "AreaNo"
        mtObjectNo.SelPara = "ObjectNo"
        mtAddressContact.SelPara = "AddressContact"
        ' Limits the contact picker to contacts of the current address; for a new record the
        ' filter uses the key as it stands, which is not positive.
        mtAddressContact.AttSQL = " And TsObjAddressContact.TsObjAddressID=" & CStr(m_lKeyID)


        CtlTabExt1.FormPageIndex = 8000000
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)

        Call PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Update path loads the stored record first, so properties that SaveToObj does not set
        ' keep their stored values.
        Call oTsObjAddress.SetService(G_objService)
        '判断主键ID有值则UPDATE,否则INSERT
        If m_lKeyID > 0 Then
            If oTsObjAddress.LoadFromDB(m_lKeyID) = True Then
                Call SaveToObj()
                If oTsObjAddress.SaveToDB = True Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.STATUS_OLD

                    ' The last argument is 1 on the update path and 0 on the insert path.
                    Call PageAfterSaveInit(CStr(oTsObjAddress.ObjAddressID), "", 1)
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oTsObjAddress.ObjStatus)) & "Save Data Error!" & oTsObjAddress.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oTsObjAddress.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            Call SaveToObj()
            Dim strSQL As String
            ' Duplicate check on ObjectNo, AddressName, AddressType and OtherNote, with NULL
            ' treated as an empty string and single quotes doubled, so a name like O'Neil is sent
            ' as O''Neil.
            strSQL = "select * from TsObjAddress where ISNULL(ObjectNo,'')='" & Replace(mtObjectNo.Value, "'", "''") & "' and ISNULL(AddressName,'')='" & Replace(txtAddressName.Value, "'", "''") & "' and  ISNULL (AddressType,'')='" & Replace(CStr(ctAddressType.Value), "'", "''") & "' and ISNULL (OtherNote ,'')='" & Replace(txtOtherNote.Value, "'", "''") & "'"
            G_objService.Sys_WriteDebug("", strSQL)
            Dim dt As DataTable

            dt = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' An insert happens only when no row matches; otherwise the user gets an alert and
            ' nothing is saved.
            If dt.Rows.Count = 0 Then

                If oTsObjAddress.SaveToDB = True Then
                    Call PageAfterSaveInit(CStr(oTsObjAddress.ObjAddressID), "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & oTsObjAddress.ErrorMessage
                End If
            Else
                Response.Write("<script>alert('操作失败，插入数据已存在！')</script>")

            End If

        End If
    End Sub
    ''' <summary>
    ''' Copies each entity property into its form control; ShareType is set last.
    ''' </summary>
    Private Sub ShowFrObj()

        mtObjectNo.Value = oTsObjAddress.ObjectNo
        txtDeliverAddress.Value = oTsObjAddress.DeliverAddress
        ctAddressType.Value = oTsObjAddress.AddressType
        ctValidFlag.Value = oTsObjAddress.ValidFlag
        txtAddressTel.Value = oTsObjAddress.AddressTel
        txtAddressMobile.Value = oTsObjAddress.AddressMobile
        txtAddressName.Value = oTsObjAddress.AddressName
        mtAddressContact.Value = oTsObjAddress.AddressContact
        mtCityNo.Value = oTsObjAddress.CityNo
        mtProvinceNo.Value = oTsObjAddress.ProvinceNo
        mtAreaNo.Value = oTsObjAddress.AreaNo
        txtReCode.Value = oTsObjAddress.RemberCode
        txtAddressDesc.Value = oTsObjAddress.AddressDesc
        mtMakingPersonNo.Value = oTsObjAddress.MakingPersonNo
        dtMakingDate.Value = oTsObjAddress.MakingDate
        txtOtherNote.Value = oTsObjAddress.OtherNote

        ctShareType.Value = oTsObjAddress.ShareType

    End Sub
    ''' <summary>
    ''' Reverse of ShowFrObj: copies the control values back onto the entity before SaveToDB.
    ''' </summary>
    Private Sub SaveToObj()
        oTsObjAddress.ObjectNo = mtObjectNo.Value
        oTsObjAddress.DeliverAddress = txtDeliverAddress.Value
        oTsObjAddress.AddressType = ctAddressType.Value
        oTsObjAddress.ValidFlag = ctValidFlag.Value
        oTsObjAddress.AddressTel = txtAddressTel.Value
        oTsObjAddress.AddressMobile = txtAddressMobile.Value
        oTsObjAddress.AddressName = txtAddressName.Value
        oTsObjAddress.AddressContact = mtAddressContact.Value
        oTsObjAddress.CityNo = mtCityNo.Value
        oTsObjAddress.ProvinceNo = mtProvinceNo.Value
        oTsObjAddress.AreaNo = mtAreaNo.Value
        oTsObjAddress.RemberCode = txtReCode.Value
        oTsObjAddress.AddressDesc = txtAddressDesc.Value
        oTsObjAddress.MakingPersonNo = mtMakingPersonNo.Value
        oTsObjAddress.MakingDate = dtMakingDate.Value
        oTsObjAddress.OtherNote = txtOtherNote.Value

        oTsObjAddress.ShareType = ctShareType.Value

    End Sub


    ''' <summary>
    ''' Runs at the end of every Page_Load, after the entity has been loaded or prepared on the
    ''' first request.
    ''' </summary>
    Private Sub PrvCheck()

        Call PageChkPrvObject(0, oTsObjAddress)
        Call PageChkPrvForm(0)

    End Sub

End Class
