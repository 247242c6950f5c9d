Imports AWSvcMain
Imports AWSysBase

''' <summary>
''' Lists service-order pictures in Ctllistview1, filtered by a decoded base filter plus a key
''' clause chosen by the request's FromType.
''' </summary>
Public Class SvcOrderLstPic
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Holds the OBLID request value. It sets the filter when FromType is 0 and triggers the object
    ''' permission check in PrvCheck when above zero.
    ''' </summary>
    Public lOBLID As Integer
    Public lHBLID As Integer
    Public lOutID As Integer
    Public lFromType As Integer     '1 业务单对应 0 公司单对应
    Public lInnerType As Integer
    ''' <summary>
    ''' The object number is used only when FromType is 7, where it is matched as text against
    ''' DateTypeNo.
    ''' </summary>
    Public strObjNo As String
    Public lPicShowType As Integer
    Public lPicFromType As Integer
    Public oSvcOrderPic As SvcOrderPic

    Private Sub InitializeComponent()

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strAttSQL As String

        strAttSQL = ""
        ' The AttSQL query value is trimmed, Base64-decoded and passed through SB_CheckAttSQL to
        ' form the starting filter; each branch below appends one more " And" clause to it.
        strAttSQL = G_objService.SB_CheckAttSQL(G_objService.SB_Base64Decode(G_objService.SB_MyTrim(Request.QueryString("AttSQL"))))

        ' FromType values outside 0 to 7 add no clause, so the list is filtered only by the
        ' decoded AttSQL.
        lFromType = CInt(G_objService.SB_MyVal(Request("FromType")))
        lOBLID = CInt(G_objService.SB_MyVal(Request("OBLID")))
        lHBLID = CInt(G_objService.SB_MyVal(Request("HBLID")))
        lOutID = CInt(G_objService.SB_MyVal(Request("OutID")))
        lInnerType = CInt(G_objService.SB_MyVal(Request("InnerType")))
        strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))

        ' Both picture settings are fixed on every load, source type 0 and show type 7, and are
        ' copied into the public fields.
        ctPicFromType.Value = 0
        chkPicShowType.Value = 7
        lPicShowType = chkPicShowType.Value
        lPicFromType = ctPicFromType.Value
        '综合
        If lFromType = 0 Then
            ' Example: FromType=0, OBLID=12 and an empty AttSQL give " And
            ' SvcOrderPic.OrderBillID=12". Numeric keys went through CInt, so only a number is
            ' joined into the SQL.
            strAttSQL = strAttSQL & " And SvcOrderPic.OrderBillID=" & lOBLID
        ElseIf lFromType = 1 Then
            strAttSQL = strAttSQL & " And SvcOrderPic.HBillID=" & lHBLID
        ElseIf lFromType = 2 Then
            ' FromType 2 to 6 all compare the same lOutID, against OutID1 to OutID5 in turn.
            strAttSQL = strAttSQL & " And SvcOrderPic.OutID1=" & lOutID
        ElseIf lFromType = 3 Then
            strAttSQL = strAttSQL & " And SvcOrderPic.OutID2=" & lOutID
        ElseIf lFromType = 4 Then
            strAttSQL = strAttSQL & " And SvcOrderPic.OutID3=" & lOutID
        ElseIf lFromType = 5 Then
            strAttSQL = strAttSQL & " And SvcOrderPic.OutID4=" & lOutID
        ElseIf lFromType = 6 Then
            strAttSQL = strAttSQL & " And SvcOrderPic.OutID5=" & lOutID
        ElseIf lFromType = 7 Then
            ' ObjNo is the only text joined into the SQL, so its single quotes are doubled to keep
            ' it inside the literal.
            strAttSQL = strAttSQL & " And SvcOrderPic.InnerType=" & lInnerType & " and DateTypeNo='" & strObjNo.Replace("'", "''") & "'"
        End If

        ' Takes DocumentNo from the first valid MTDocument row. With no such row, mtPicDocumentNo
        ' keeps its existing value.
        Dim oRst2 As ADODB.Recordset = G_objService.DB_ExecSelectSQL("Select top 1 DocumentNo from MTDocument Where ValidFlag=1", False)
        If Not oRst2.EOF Then
            mtPicDocumentNo.Value = G_objService.SB_MyTrim(oRst2.Fields("DocumentNo").Value)    '获取单号
        End If
        ' The recordset is closed whether or not a row was read.
        oRst2.Close()

        ' The filter must be assigned before the list runs its query.
        Ctllistview1.AttSQL = strAttSQL
        Ctllistview1.AddBtn("btnUploadGrp", G_objService.DB_GetFieldCaption(50510401), "UploadGrp()", True, 90, False)
        Ctllistview1.AddBtn("btnShowPic", "预览图片", "ShowPic()", False, 70, False)
        ' The download button's caption joins two field captions with a comma.
        Ctllistview1.AddBtn("btnDownFile", G_objService.DB_GetFieldCaption(7002222) + "," + G_objService.DB_GetFieldCaption(7002223), "DownPicFile(0)", False, 90, False)
        Ctllistview1.AddBtn("btnDownPack", "多选打包下载", "DownPicFile(1)", False, 90, False)
        ' The button bitmask starts at 276, and PrvCheck then removes or adds bits from it, so it
        ' must be set before that call.
        Ctllistview1.DoNewUpdate = 276
        PrvCheck()
    End Sub

    ''' <summary>
    ''' Runs the form-level check first. Only when OBLID is positive and that order bill loads does
    ''' it also run the object-level check and adjust the buttons; otherwise the form check alone
    ''' applies.
    ''' </summary>
    Private Sub PrvCheck()

        PageChkPrvForm(Ctllistview1.FormIndex, Nothing, Ctllistview1)
        If lOBLID > 0 Then
            Dim oSvcOrderBill As SvcOrderBill = New SvcOrderBill
            oSvcOrderBill.SetService(G_objService)
            If oSvcOrderBill.LoadFromDB(lOBLID) Then
                PageChkPrvObject(SvcConst.ObjectType.SvcOrderBill, oSvcOrderBill)

                ' Add-new is taken out of the mask whenever the order bill is loaded.
                Ctllistview1.DoNewUpdate = PrvButtonExcept(Ctllistview1.DoNewUpdate, SysConst.PageButtonConst.FC_ADDNEW)
                ' m_lPrvValue is read only after both permission checks have run. Select-only
                ' access adds the view button.
                If m_lPrvValue = AWSysBase.SysConst.PrvFormOperatorConstants.Prv_Select Then
                    Ctllistview1.DoNewUpdate = Ctllistview1.DoNewUpdate Or SysConst.PageButtonConst.FC_VIEW
                End If
            End If
        End If
    End Sub
End Class
