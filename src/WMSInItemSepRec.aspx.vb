' Shows one inbound item record in a form and splits it by a quantity the user enters. Each
' request reads the record key from the MainKey request value; on first display the record is
' loaded and copied into the controls, and on every load client key handlers and the save button's
' captions are set. Saving reloads the record by the same key, asks the item object to split it,
' stores a result message and writes a script that closes the window.
Imports Newtonsoft.Json
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Imports Tatium.SysInterface
Imports AWSysEDI
Imports AWWebSvrCtl.CustomControls
Public Class WMSInItemSepRec
    Inherits AWWebSvrCtl.SysPageBase
    Private oWMSInItem As New Tatium.AWWMSMain.WMSInItem
    Public strCheckForm As String
    Private lKey As Integer
    Public lOK As Integer
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '在此处放置初始化页的用户代码
        oWMSInItem.SetService(G_objService)
        ' Recomputed on every request, postbacks included, so DoSave depends on MainKey still
        ' being present when the save button posts back.
        lKey = CInt(G_objService.SB_MyVal(Request("MainKey")))

        If Page.IsPostBack = False Then
            ' With a key of zero or less, the form shows the field values of the freshly created,
            ' unloaded item object.
            If lKey > 0 Then
                If oWMSInItem.LoadFromDB(lKey) = True Then
                    Call ShowFrObj()
                Else
                    ' On a failed load the controls keep their markup defaults and the object's
                    ' error text is appended to the message.
                    m_strErrorMsg = "Load Data Error!" & oWMSInItem.ErrorMessage
                End If
            Else
                Call ShowFrObj()
            End If
        End If
        ' Set on every load so the handlers survive postbacks; package quantity, weight and price
        ' call OnCheckAmount, while item quantity calls OnCheckFee.
        nmInPackageQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmInItemWeight.AttEvents = "onkeyup|OnCheckAmount()"
        nmInItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        nmInItemQty.AttEvents = "onkeyup|OnCheckFee()"
        mtInItemCargoNo.SelPara = "MTMaterialNo" '选择参数
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        strCheckForm = G_objService.CK_GetFormInputChk(35204)
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' 保存数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DoSave() As Boolean
        ' The record is reloaded rather than filled from the form, so only the entered quantity
        ' and production date reach the split.
        If oWMSInItem.LoadFromDB(lKey) Then
            ' A positive return counts as success; any other value reports the object's error
            ' text.
            If oWMSInItem.MakeInItemSeperate(1, lKey, nmInItemQty.Value, "", "", "", -1, G_objService.SB_MyTrim(dtProductionDate.Value), "", "", 0) > 0 Then
                m_strErrorMsg = "拆分成功！"
            Else
                m_strErrorMsg = oWMSInItem.ErrorMessage
            End If
        Else
            m_strErrorMsg = oWMSInItem.ErrorMessage
        End If
        ' Written whatever the outcome, so the window closes after both success and failure.
        Response.Write("<script>window.close();</script>")

        lOK = 1
    End Function
    ''' <summary>
    ''' 保存数据到类
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveToObj()
        ' Field-by-field reverse of ShowFrObj; a field added to one should be added to the other.
        oWMSInItem.InPackageQty = nmInPackageQty.Value
        oWMSInItem.InItemQty = nmInItemQty.Value
        oWMSInItem.InQtyPerPackage = nmInQtyPrePackage.Value
        oWMSInItem.InItemStatus = ctInItemStatus.Value
        oWMSInItem.InItemCargoNo = mtInItemCargoNo.Value
        oWMSInItem.InItemLength = nmInItemLength.Value
        oWMSInItem.InItemWidth = nmInItemWidth.Value
        oWMSInItem.InItemHeight = nmInItemHeight.Value
        oWMSInItem.InItemWeight = nmInItemWeight.Value
        oWMSInItem.InItemAmount = nmInItemAmount.Value
        oWMSInItem.InItemPri = nmInItemPri.Value
        oWMSInItem.InItemHSCode = mtInItemHSCode.Value
        oWMSInItem.InItemNote = txtInItemNote.Value
        oWMSInItem.InItemStyleNo = txtInItemStyleNo.Value
        oWMSInItem.ProductionDate = dtProductionDate.Value
        oWMSInItem.InItemColor = txtInItemColor.Value
    End Sub

    ''' <summary>
    ''' 在界面上显示数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowFrObj()
        nmInPackageQty.Value = oWMSInItem.InPackageQty
        nmInItemQty.Value = oWMSInItem.InItemQty
        nmInQtyPrePackage.Value = oWMSInItem.InQtyPerPackage
        ctInItemStatus.Value = oWMSInItem.InItemStatus
        mtInItemCargoNo.Value = oWMSInItem.InItemCargoNo
        nmInItemLength.Value = oWMSInItem.InItemLength
        nmInItemWidth.Value = oWMSInItem.InItemWidth
        nmInItemHeight.Value = oWMSInItem.InItemHeight
        nmInItemWeight.Value = oWMSInItem.InItemWeight
        nmInItemAmount.Value = oWMSInItem.InItemAmount
        nmInItemPri.Value = oWMSInItem.InItemPri
        mtInItemHSCode.Value = oWMSInItem.InItemHSCode
        txtInItemNote.Value = oWMSInItem.InItemNote
        txtInItemStyleNo.Value = oWMSInItem.InItemStyleNo
        dtProductionDate.Value = oWMSInItem.ProductionDate
        txtInItemColor.Value = oWMSInItem.InItemColor
    End Sub
End Class
