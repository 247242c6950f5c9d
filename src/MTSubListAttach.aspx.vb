Imports AWSysBase.BaseConst
Imports AWSysBase.SysUtility
Imports AWWebSvrCtl.CustomControls

''' <summary>
''' Page that lists SvcOrderPic attachments, filtered by the source the request names. It sets up
''' the list's buttons and its add/edit rights from the user's privileges.
''' </summary>
Public Class MTSubListAttach
    Inherits AWWebSvrCtl.SysPageBase

    Public lOBLID As Integer
    Public lHBLID As Integer
    Public lOutID As Integer
    Public lFromType As Integer
    Public lInnerType As Integer
    Public strObjNo As String
    Public lPicShowType As Integer
    Public lPicFromType As Integer
    Public oSvcOrderPic As AWSvcMain.SvcOrderPic
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    Private Sub InitializeComponent()

    End Sub
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String = ""

        ' AttSQL arrives Base64-encoded in the query string. It is decoded and passed through
        ' SB_CheckAttSQL before filters are appended to it.
        strSQL = G_objService.SB_CheckAttSQL(G_objService.SB_Base64Decode(G_objService.SB_MyTrim(Request.QueryString("AttSQL"))))
        lFromType = G_objService.SB_MyVal(Request("FromType"))
        lOBLID = G_objService.SB_MyVal(Request("OBLID"))
        lHBLID = G_objService.SB_MyVal(Request("HBLID"))
        lOutID = G_objService.SB_MyVal(Request("OutID"))
        lInnerType = G_objService.SB_MyVal(Request("InnerType"))
        strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))

        ' Picture source starts at 0 and show type at 7. The public fields copy these control
        ' values.
        ctPicFromType.Value = 0
        chkPicShowType.Value = 7
        lPicShowType = chkPicShowType.Value
        lPicFromType = ctPicFromType.Value
        ' FromType selects the filter column. 0 uses OBLID and 1 uses HBLID. 2 to 6 map to OutID1
        ' to OutID5, all taking the OutID parameter. 7 filters on InnerType plus DateTypeNo. Any
        ' other value leaves the SQL unfiltered. For example, FromType 3 with OutID 42 appends "
        ' And SvcOrderPic.OutID2=42".
        If lFromType = 0 Then
            strSQL = strSQL & " And SvcOrderPic.OrderBillID=" & lOBLID
        ElseIf lFromType = 1 Then
            strSQL = strSQL & " And SvcOrderPic.HBillID=" & lHBLID
        ElseIf lFromType = 2 Then
            strSQL = strSQL & " And SvcOrderPic.OutID1=" & lOutID
        ElseIf lFromType = 3 Then
            strSQL = strSQL & " And SvcOrderPic.OutID2=" & lOutID
        ElseIf lFromType = 4 Then
            strSQL = strSQL & " And SvcOrderPic.OutID3=" & lOutID
        ElseIf lFromType = 5 Then
            strSQL = strSQL & " And SvcOrderPic.OutID4=" & lOutID
        ElseIf lFromType = 6 Then
            strSQL = strSQL & " And SvcOrderPic.OutID5=" & lOutID
        ElseIf lFromType = 7 Then
            ' Single quotes in ObjNo are doubled to fit inside the SQL string literal.
            strSQL = strSQL & " And SvcOrderPic.InnerType=" & lInnerType & " and DateTypeNo='" & Replace(strObjNo, "'", "''") & "'"
        End If
        ' The default picture document number is the first valid MTDocument row. If there is none,
        ' the control is left unset.
        Dim rsTemp As ADODB.Recordset = G_objService.DB_ExecSelectSQL("Select top 1 DocumentNo from MTDocument Where ValidFlag=1", False)
        If Not rsTemp.EOF Then
            mtPicDocumentNo.Value = G_objService.SB_MyTrim(rsTemp.Fields("DocumentNo").Value)
        End If
        rsTemp.Close()

        '加载授权，看是否可以添加和删除...................
        Ctllistview1.AttSQL = strSQL
        ' Each button runs a client-side script function. Some captions come from
        ' DB_GetFieldCaption and others are fixed text.
        Ctllistview1.AddBtn("btnUploadGrp", G_objService.DB_GetFieldCaption(50510401), "UploadGrp()", True, 90, False)
        Ctllistview1.AddBtn("btnShowPic", "预览图片", "ShowPic()", False, 70, False)
        Ctllistview1.AddBtn("btnDownFile", G_objService.DB_GetFieldCaption(7002222) & "," & G_objService.DB_GetFieldCaption(7002223), "DownPicFile(0)", False, 90, False)
        Ctllistview1.AddBtn("btnDownPack", "多选打包下载", "DownPicFile(1)", False, 90, False)
        ' 276 is the starting rights value. PrvCheck may narrow it or replace it.
        Ctllistview1.DoNewUpdate = 276

        PrvCheck()
    End Sub
    Private Sub PrvCheck()
        PageChkPrvForm(Ctllistview1.FormIndex, Nothing, Ctllistview1)

        ' Rights are adjusted only when an order bill ID is given and that bill loads. Otherwise
        ' DoNewUpdate keeps the value set in Page_Load.
        If lOBLID > 0 Then
            Dim oSvcOrderBill As New AWSvcMain.SvcOrderBill
            oSvcOrderBill.SetService(G_objService)

            If oSvcOrderBill.LoadFromDB(lOBLID) = True Then
                PageChkPrvObject(1000002, oSvcOrderBill)
                ' PrvButtonExcept is applied to the current value with 2. If the privilege then
                ' equals PrvForm_FirstDoData, the value is replaced outright by 512.
                Ctllistview1.DoNewUpdate = modPrevilige.PrvButtonExcept(Ctllistview1.DoNewUpdate, 2)
                If m_lPrvValue = AWSysBase.SysConst.PrvFormOperatorConstants.PrvForm_FirstDoData Then
                    Ctllistview1.DoNewUpdate = 512
                End If
            End If
        End If
    End Sub

#End Region

End Class
