Imports AWSysBase
Imports AWSvcMain
Imports System.Web
Imports System.Web.UI
Imports AWWebSvrCtl
Imports Tatium.SysScript
Imports System.IO
Public Class SysAllUploadSvrObject
    Inherits AWWebSvrCtl.SysPageBase
#Region " Web Form Designer Generated Code "

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        m_bCheckLogin = True
    End Sub

#End Region
    ''' <summary>
    ''' Holds the base folder read in Page_Load. GetFolder prefixes its directory check with this
    ''' value, so it must be filled before GetFolder is first called.
    ''' </summary>
    Dim strFolderBase As String = ""

    ''' <summary>
    ''' GetFolder sets this to 1 each time it returns.
    ''' </summary>
    Public lOK As Int32 = 0


    ''' <summary>
    ''' Page_Load writes each uploaded file to disk and records one picture row for it. Then it
    ''' writes a single XML result and ends the response. Because oResult is overwritten on every
    ''' pass, the reply reflects only the last file's database save. With no files posted, the loop
    ''' body never runs and a default SysBaseAjax result is written.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Put user code to initialize the page here
        Dim theOrderPic As SvcOrderPic
        theOrderPic = New SvcOrderPic
        theOrderPic.SetService(G_objService)
        '图片服务器的路径
        strFolderBase = G_objService.DB_GetSystemValue(10210)
        Dim oResult As SysBaseAjax = New SysBaseAjax

        Dim i As Int32 = 0
        For i = 0 To Request.Files.Count - 1
            Dim file As HttpPostedFile = Request.Files(i)

            Dim strdocPath As String
            '日期+几何数字
            strdocPath = GetFolder(0) & Format(Now(), "yyMMddHHmmss") & GetRandom() & Path.GetFileName(file.FileName)

            ' The file is written under the base folder, but only the relative strdocPath is
            ' stored in PicPath below.
            file.SaveAs(strFolderBase & strdocPath)

            ' A single SvcOrderPic instance is reused for every file, so its fields are reset here
            ' before each new record is filled in.
            theOrderPic.ClearData(False)
            theOrderPic.MakingDate = Now()
            theOrderPic.MakingPersonNo = G_objService.LG_GetParaStr(101)
            theOrderPic.PicFileName = file.FileName
            theOrderPic.PicPath = strdocPath
            ' ContentLength is in bytes, and the size is stored in whole kilobytes rounded up. For
            ' example, 1500 bytes gives 1.46, which rounds to 2, while an empty file gives 0.
            theOrderPic.PicSize = Math.Ceiling(file.ContentLength / 1024)
            ' The same request keys are read again on each pass. A missing or non-positive value
            ' leaves OrderBillID at whatever ClearData set.
            Dim lOrderKey As Int32 = G_objService.SB_MyVal(Request("ParaMstKey"))
            If lOrderKey > 0 Then
                theOrderPic.OrderBillID = lOrderKey
            End If
            Dim lSubDocID As Int32 = G_objService.SB_MyVal(Request("ParaSubKey"))
            If lSubDocID > 0 Then
                theOrderPic.HBillID = lSubDocID
            End If
            If G_objService.SB_MyTrim(Request("PicDocumentNo")).Length > 0 Then '重新上传附件的状况，暂时不变
                '选择类：1 委托书   2 H单    3 费用账单   4 通用盖章 
                theOrderPic.PicDocumentNo = G_objService.SB_MyTrim(Request("PicDocumentNo"))
            Else
                ' When no document number is posted, it falls back to a system value.
                theOrderPic.PicDocumentNo = G_objService.DB_GetSystemValue(10230)
            End If

            If G_objService.SB_MyVal(Request("PicShowType")) > 0 Then '重新上传附件的状况，暂时不变
                '选择类：1 委托书   2 H单    3 费用账单   4 通用盖章 
                theOrderPic.PicShowType = G_objService.SB_MyVal(Request("PicShowType"))
            Else
                theOrderPic.PicShowType = G_objService.SB_MyVal(G_objService.DB_GetSystemValue(10231))
            End If

            If G_objService.SB_MyVal(Request("FromType")) > 0 Then '重新上传附件的状况，暂时不变
                theOrderPic.PicFromType = G_objService.SB_MyVal(Request("FromType"))
            End If

            If G_objService.SB_MyVal(Request("InnerType")) > 0 Then '重新上传附件的状况，暂时不变
                theOrderPic.InnerType = G_objService.SB_MyVal(Request("InnerType"))
            End If
            ' ObjectType is applied only when ObjectNo is present; a posted ObjectType without an
            ' ObjectNo is ignored.
            If G_objService.SB_MyTrim(Request("ObjectNo")).Length > 0 Then
                theOrderPic.ObjectNo = G_objService.SB_MyTrim(Request("ObjectNo"))
                If G_objService.SB_MyVal(Request("ObjectType")) > 0 Then '重新上传附件的状况，暂时不变
                    theOrderPic.ObjectType = G_objService.SB_MyVal(Request("ObjectType"))
                End If
            End If
            ' The outcome replaces the previous file's outcome rather than adding to it.
            If theOrderPic.SaveToDB Then
                oResult.IsOK = True
                oResult.ErrorMessage = ""
            Else
                oResult.IsOK = False
                oResult.ErrorMessage = theOrderPic.ErrorMessage
            End If
        Next
        Response.Write(oResult.MakeRetXML())

        ' Response.End stops the page here, so no other output follows the XML.
        Response.End()


    End Sub
    ''' <summary>
    ''' The type number is formatted as four digits plus a backslash, so 0 gives "0000\" and 12
    ''' gives "0012\". The folder is created under strFolderBase if it does not exist yet, and only
    ''' the relative part is returned.
    ''' </summary>
    Private Function GetFolder(ByVal lParaType As Int32) As String
        Dim myDate As DateTime
        myDate = Now()
        Dim strIncomeBase As String


        strIncomeBase = Format(lParaType, "0000") & "\"

        If Not Directory.Exists(strFolderBase & strIncomeBase) Then
            Directory.CreateDirectory(strFolderBase & strIncomeBase)
        End If
        lOK = 1
        Return strIncomeBase
    End Function
    Private Function GetRandom() As String
        Dim rdpwd As Integer
        Dim NowRandom As Random '声明一个随机数变量
        NowRandom = New Random() '新建随机数对象
        rdpwd = NowRandom.Next(0, 99) '产生一个0-98之间的随机数
        Dim strRandom As String
        ' The "00" format pads the random number, so 7 becomes "07". The GUID's "N" format adds 32
        ' hex digits with no hyphens, which is what keeps file names distinct when two uploads
        ' share the same second.
        strRandom = "_" & Format(rdpwd, "00") & Guid.NewGuid().ToString("N") & "_"
        Return strRandom
    End Function
End Class
