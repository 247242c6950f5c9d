'文件上传
Public Class SysAllUploadCliNew
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' The query string built from the incoming request, starting with "?" when any parameter is
    ''' kept, or left empty when none is.
    ''' </summary>
    Public strPara As String = ""

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Clears the base page's m_bCheckLogin flag during Init, so it is already set when the
        ' Load handlers run.
        m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Copies a fixed list of request parameters into strPara, in code order. Numeric ones are kept
    ''' only when SB_MyVal gives a value above zero, and text ones only when their trimmed form is
    ''' non-empty.
    ''' </summary>
    Private Sub SysAllUploadCli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lParaMstKey As Integer

        ' ParaMstKey goes through CInt before being appended. The other numeric parameters append
        ' SB_MyVal's result directly, not the raw request text.
        lParaMstKey = CInt(G_objService.SB_MyVal(Request("ParaMstKey")))
        If lParaMstKey > 0 Then
            strPara = strPara & "&ParaMstKey=" & lParaMstKey
        End If
        ' Zero, negative or non-numeric values are dropped, so a parameter sent as 0 does not
        ' appear in strPara at all.
        If G_objService.SB_MyVal(Request("ParaSubKey")) > 0 Then
            strPara = strPara & "&ParaSubKey=" & G_objService.SB_MyVal(Request("ParaSubKey"))
        End If

        If G_objService.SB_MyVal(Request("ExpressID")) > 0 Then
            strPara = strPara & "&ExpressID=" & G_objService.SB_MyVal(Request("ExpressID"))
        End If
        If G_objService.SB_MyVal(Request("ConBillID")) > 0 Then
            strPara = strPara & "&ConBillID=" & G_objService.SB_MyVal(Request("ConBillID"))
        End If
        If G_objService.SB_MyVal(Request("HBillID")) > 0 Then
            strPara = strPara & "&HBillID=" & G_objService.SB_MyVal(Request("HBillID"))
        End If

        If G_objService.SB_MyVal(Request("OrderBillID")) > 0 Then
            strPara = strPara & "&OrderBillID=" & G_objService.SB_MyVal(Request("OrderBillID"))
        End If
        If G_objService.SB_MyVal(Request("CarBillID")) > 0 Then
            strPara = strPara & "&CarBillID=" & G_objService.SB_MyVal(Request("CarBillID"))
        End If
        If G_objService.SB_MyVal(Request("ProcessID")) > 0 Then
            strPara = strPara & "&ProcessID=" & G_objService.SB_MyVal(Request("ProcessID"))
        End If
        If G_objService.SB_MyVal(Request("TruckBillID")) > 0 Then
            strPara = strPara & "&TruckBillID=" & G_objService.SB_MyVal(Request("TruckBillID"))
        End If
        If G_objService.SB_MyVal(Request("InMainID")) > 0 Then
            strPara = strPara & "&InMainID=" & G_objService.SB_MyVal(Request("InMainID"))
        End If
        If G_objService.SB_MyVal(Request("InPreMainID")) > 0 Then
            strPara = strPara & "&InPreMainID=" & G_objService.SB_MyVal(Request("InPreMainID"))
        End If
        If G_objService.SB_MyVal(Request("OutMainID")) > 0 Then
            strPara = strPara & "&OutMainID=" & G_objService.SB_MyVal(Request("OutMainID"))
        End If
        If G_objService.SB_MyVal(Request("OutPreMainID")) > 0 Then
            strPara = strPara & "&OutPreMainID=" & G_objService.SB_MyVal(Request("OutPreMainID"))
        End If
        ' Text parameters are appended in trimmed form.
        If G_objService.SB_MyTrim(Request("MTKeyNo")).Length > 0 Then
            strPara = strPara & "&MTKeyNo=" & G_objService.SB_MyTrim(Request("MTKeyNo"))
        End If

        If G_objService.SB_MyTrim(Request("PicDocumentNo")).Length > 0 Then
            strPara = strPara & "&PicDocumentNo=" & G_objService.SB_MyTrim(Request("PicDocumentNo"))
        End If

        ' PicShowType, FromType and InnerType follow the same above-zero rule, so a FromType of 0
        ' is never passed on.
        If G_objService.SB_MyVal(Request("PicShowType")) > 0 Then
            strPara = strPara & "&PicShowType=" & G_objService.SB_MyVal(Request("PicShowType"))
        End If

        If G_objService.SB_MyVal(Request("FromType")) > 0 Then
            strPara = strPara & "&FromType=" & G_objService.SB_MyVal(Request("FromType"))
        End If

        If G_objService.SB_MyVal(Request("InnerType")) > 0 Then
            strPara = strPara & "&InnerType=" & G_objService.SB_MyVal(Request("InnerType"))
        End If

        ' OutID1 to OutID5 are each checked and appended on their own.
        If G_objService.SB_MyVal(Request("OutID1")) > 0 Then
            strPara = strPara & "&OutID1=" & G_objService.SB_MyVal(Request("OutID1"))
        End If
        If G_objService.SB_MyVal(Request("OutID2")) > 0 Then
            strPara = strPara & "&OutID2=" & G_objService.SB_MyVal(Request("OutID2"))
        End If
        If G_objService.SB_MyVal(Request("OutID3")) > 0 Then
            strPara = strPara & "&OutID3=" & G_objService.SB_MyVal(Request("OutID3"))
        End If

        If G_objService.SB_MyVal(Request("OutID4")) > 0 Then
            strPara = strPara & "&OutID4=" & G_objService.SB_MyVal(Request("OutID4"))
        End If

        If G_objService.SB_MyVal(Request("OutID5")) > 0 Then
            strPara = strPara & "&OutID5=" & G_objService.SB_MyVal(Request("OutID5"))
        End If

        If G_objService.SB_MyVal(Request("PicType")) > 0 Then
            strPara = strPara & "&PicType=" & G_objService.SB_MyVal(Request("PicType"))
        End If

        ' strKey is treated as a number here; a non-numeric strKey is dropped like any value that
        ' is not above zero.
        If G_objService.SB_MyVal(Request("strKey")) > 0 Then
            strPara = strPara & "&strKey=" & G_objService.SB_MyVal(Request("strKey"))
        End If

        ' Each piece starts with "&", so the first character is replaced by "?". Example:
        ' "&ParaMstKey=5&FromType=1" becomes "?ParaMstKey=5&FromType=1", and an empty strPara
        ' stays empty.
        If strPara.Length > 0 Then
            strPara = "?" & Right(strPara, strPara.Length - 1)
        End If

    End Sub

End Class
