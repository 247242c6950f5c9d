''' <summary>
''' Saves each file posted to the page under a subfolder of a configured base folder and records
''' each one as a row through one reused SvcOrderPic object. Page_Init turns on m_bCheckLogin, and
''' Page_Load reads the base folder before the loop because GetFolder and SaveAs both prefix it. For
''' every file, a unique stored name is built from GetFolder, a timestamp and GetRandom. The file is
''' then saved, the record object is cleared and refilled from request fields, and SaveToDB is
''' called. One SysBaseAjax result is overwritten per file and written as XML once at the end.
''' </summary>
Public Class SysAllUploadSvr
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by Page_Load and GetFolder; it stays empty until Page_Load assigns it.
    ''' </summary>
    Dim strFolderBase As String = ""
    ''' <summary>
    ''' GetFolder sets this to 1 once the subfolder exists or has been created.
    ''' </summary>
    Public lOK As Integer = 0
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        m_bCheckLogin = True
    End Sub
    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim objOrderPic As New AWSvcMain.SvcOrderPic
        objOrderPic.SetService(G_objService)
        ' This value is concatenated directly with the subfolder and file name, so it must carry
        ' its own trailing path separator.
        strFolderBase = G_objService.DB_GetSystemValue(10210)
        Dim objAjax As New Tatium.SysScript.SysBaseAjax
        Dim i As Integer = 0
        For i = 0 To Request.Files.Count - 1
            Dim postFile As System.Web.HttpPostedFile = Request.Files(i)
            ' The result has the form "0000\" + yyMMddHHmmss + "_NN<32 hex>_" + the client file
            ' name. GetFileName keeps only the last segment when a browser sends a full client
            ' path.
            Dim strFileNew As String = GetFolder(0) & Format(Now(), "yyMMddHHmmss") & GetRandom() & System.IO.Path.GetFileName(postFile.FileName)
            postFile.SaveAs(strFolderBase & strFileNew)
            ' The same object is refilled for every file, so it is cleared first and no field set
            ' for an earlier file carries over.
            objOrderPic.ClearData(False)
            objOrderPic.MakingDate = Now()
            objOrderPic.MakingPersonNo = G_objService.LG_GetParaStr(101)
            objOrderPic.PicFileName = postFile.FileName
            objOrderPic.PicPath = strFileNew
            ' The size is in kilobytes, rounded up. The "/" operator divides as floating point, so
            ' 1500 bytes gives 1.46 and then 2, and an empty file gives 0.
            objOrderPic.PicSize = CStr(Math.Ceiling(postFile.ContentLength / 1024))
            Dim lParaMstKey As Integer = CInt(G_objService.SB_MyVal(Request("ParaMstKey")))
            If lParaMstKey > 0 Then objOrderPic.OrderBillID = lParaMstKey
            Dim lParaSubKey20 As Integer = CInt(G_objService.SB_MyVal(Request("ParaSubKey")))
            ' These keys are assigned first, so a positive HBillID, OrderBillID or CarBillID field
            ' further down overwrites them.
            If lParaSubKey20 > 0 Then objOrderPic.HBillID = lParaSubKey20
            ' Each optional field follows the same rule: it is assigned only when SB_MyVal returns
            ' more than zero, otherwise the property keeps its cleared value.
            If G_objService.SB_MyVal(Request("ExpressID")) > 0 Then
                objOrderPic.B2CExpressID = CInt(G_objService.SB_MyVal(Request("ExpressID")))
            End If
            If G_objService.SB_MyVal(Request("ConBillID")) > 0 Then
                objOrderPic.ConBillID = CInt(G_objService.SB_MyVal(Request("ConBillID")))
            End If
            If G_objService.SB_MyVal(Request("HBillID")) > 0 Then
                objOrderPic.HBillID = CInt(G_objService.SB_MyVal(Request("HBillID")))
            End If
            If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then
                objOrderPic.OrderBillID = CInt(G_objService.SB_MyVal(Request("OrderBillID")))
            End If
            If G_objService.SB_MyVal(Request("CarBillID")) > 0 Then
                Dim strSQL As String = ""
                Dim dtConst As DataTable = Nothing
                ' The car bill is resolved through TrkTransBill to an order bill. If no row
                ' matches, OrderBillID keeps its earlier value, while TrkCarBillID is still set.
                strSQL = "select  SvcOrderBill.OrderBillID from TrkCarBill "
                strSQL = strSQL & " inner join TrkTransBill On TrkCarBill.TrkCarBillID=TrkTransBill.TrkCarBillID "
                strSQL = strSQL & " Inner Join SvcOrderBill On TrkTransBill.OrderBillID=SvcOrderBill.OrderBillID  "
                strSQL = strSQL & " where TrkCarBill.TrkCarBillID= " & CStr(G_objService.SB_MyVal(Request("CarBillID"))) & " "
                dtConst = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                ' If several order bills match, only the first returned row is used.
                If dtConst.Rows.Count > 0 Then
                    objOrderPic.OrderBillID = CInt(dtConst.Rows(0)("OrderBillID"))
                End If
                objOrderPic.TrkCarBillID = CInt(G_objService.SB_MyVal(Request("CarBillID")))
            End If
            If G_objService.SB_MyVal(Request("ProcessID")) > 0 Then
                objOrderPic.TrkProcessID = CInt(G_objService.SB_MyVal(Request("ProcessID")))
            End If
            If G_objService.SB_MyVal(Request("TruckBillID")) > 0 Then
                objOrderPic.TrkTruckBillID = CInt(G_objService.SB_MyVal(Request("TruckBillID")))
            End If
            G_objService.Sys_WriteDebug("InMainID", CStr(G_objService.SB_MyVal(Request("InMainID"))))
            If G_objService.SB_MyVal(Request("InMainID")) > 0 Then
                objOrderPic.WMSInMainID = CInt(G_objService.SB_MyVal(Request("InMainID")))
            End If
            If G_objService.SB_MyVal(Request("InPreMainID")) > 0 Then
                objOrderPic.WMSInPreMainID = CInt(G_objService.SB_MyVal(Request("InPreMainID")))
            End If
            If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then
                objOrderPic.WMSOutMainID = CInt(G_objService.SB_MyVal(Request("OutMainID")))
            End If
            If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then
                objOrderPic.WMSOutPreMainID = CInt(G_objService.SB_MyVal(Request("OutPreMainID")))
            End If
            ' MTType is read only when MTKeyNo is non-empty after trimming.
            If G_objService.SB_MyTrim(Request("MTKeyNo")).Length > 0 Then
                objOrderPic.MTKeyNo = G_objService.SB_MyTrim(Request("MTKeyNo"))
                If G_objService.SB_MyVal(Request("MTType")) > 0 Then
                    objOrderPic.MTType = CInt(G_objService.SB_MyVal(Request("MTType")))
                End If
            End If
            If G_objService.SB_MyTrim(Request("PicDocumentNo")).Length > 0 Then
                objOrderPic.PicDocumentNo = G_objService.SB_MyTrim(Request("PicDocumentNo"))
            Else
                ' When the request gives no document number, system value 10230 is used.
                ' PicShowType below falls back to system value 10231 in the same way.
                objOrderPic.PicDocumentNo = G_objService.DB_GetSystemValue(10230)
            End If
            If G_objService.SB_MyVal(Request("PicShowType")) > 0 Then
                objOrderPic.PicShowType = CInt(G_objService.SB_MyVal(Request("PicShowType")))
            Else
                objOrderPic.PicShowType = CInt(G_objService.SB_MyVal(G_objService.DB_GetSystemValue(10231)))
            End If
            If G_objService.SB_MyVal(Request("FromType")) > 0 Then
                objOrderPic.PicFromType = CInt(G_objService.SB_MyVal(Request("FromType")))
            End If
            If G_objService.SB_MyVal(Request("InnerType")) > 0 Then
                objOrderPic.InnerType = CInt(G_objService.SB_MyVal(Request("InnerType")))
            End If
            If G_objService.SB_MyVal(Request("OutID1")) > 0 Then
                objOrderPic.OutID1 = CInt(G_objService.SB_MyVal(Request("OutID1")))
            End If
            If G_objService.SB_MyVal(Request("OutID2")) > 0 Then
                objOrderPic.OutID2 = CInt(G_objService.SB_MyVal(Request("OutID2")))
            End If
            If G_objService.SB_MyVal(Request("OutID3")) > 0 Then
                objOrderPic.OutID3 = CInt(G_objService.SB_MyVal(Request("OutID3")))
            End If
            If G_objService.SB_MyVal(Request("OutID4")) > 0 Then
                objOrderPic.OutID4 = CInt(G_objService.SB_MyVal(Request("OutID4")))
            End If
            If G_objService.SB_MyVal(Request("OutID5")) > 0 Then
                objOrderPic.OutID5 = CInt(G_objService.SB_MyVal(Request("OutID5")))
            End If
            ' The result is replaced for every file, so the XML reports the outcome of the last
            ' file only. With no files posted, the untouched result object is written.
            If objOrderPic.SaveToDB() = True Then
                objAjax.IsOK = True
                objAjax.ErrorMessage = ""
            Else
                objAjax.IsOK = False
                objAjax.ErrorMessage = objOrderPic.ErrorMessage
            End If
        Next 'for
        Response.Write(objAjax.MakeRetXML())
        ' Ends the response, so nothing else on the page is rendered after the XML.
        Response.End()
    End Sub

    Private Function GetFolder(lParaType As Integer) As String
        Dim dtNow As System.DateTime = Now()
        ' The type number is formatted as four digits: 0 becomes "0000\" and 12 becomes "0012\".
        Dim strFolder As String = Format(lParaType, "0000") & "\"
        ' CreateDirectory also creates any missing parent folders under the base path.
        If System.IO.Directory.Exists(strFolderBase & strFolder) = False Then
            System.IO.Directory.CreateDirectory(strFolderBase & strFolder)
        End If
        lOK = 1
        Return strFolder
    End Function

    Private Function GetRandom() As String
        Dim Generator As System.Random = New System.Random()
        ' The upper bound of Next is exclusive, so this gives 0 to 98, formatted as two digits.
        ' Uniqueness comes mostly from the GUID that follows, written as 32 hex digits without
        ' hyphens.
        Dim i As Integer = Generator.Next(0, 99)
        Return "_" & Format(i, "00") & Guid.NewGuid().ToString("N") & "_"
    End Function


End Class
