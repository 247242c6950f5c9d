' Edits one logistics line-item record on a web page. On the first request it loads the record by
' key into the form controls, or shows a blank object's values when there is no key. On a save
' click it copies the controls back into the business object and writes it to the database.
' ShowFrObj and SaveToObj mirror each other over the same controls and properties, so a field
' added to one must be added to the other. Page_Load binds the shared object to the service before
' the save handler runs, and it runs the permission check on every request.
Imports Fennoza.AWSysScript.TableScript
Imports AWSvcMain, AWWebSvrCtl.CustomControls
Public Class OMSLogiItemRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new instance is created with each page object, so it holds no data from an earlier
    ''' request. That is why the save handler reloads it before applying edits.
    ''' </summary>
    Public oLogiItem As New AWSvcMain.OMSLogiItem    '声明业务对象
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        oLogiItem.SetService(G_objService)
        ' Controls are filled only on first display. On postback they keep the posted values,
        ' which SaveToObj then reads.
        If Not Me.IsPostBack Then
            ' A positive key means edit mode. Zero or a negative key falls through to add mode.
            If m_lKeyID > 0 Then       '编辑状态。从界面上取出主键值,从数据库中读出读取对象属性显示
                If oLogiItem.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    ' On a failed load the error is both stored and written to the response, and
                    ' no controls are filled from the object.
                    m_strErrorMsg = "Load Data Error!" & oLogiItem.ErrorMessage
                    Response.Write(oLogiItem.ErrorMessage)
                End If
            Else        '增加状态,控件显示空值
                ' In add mode nothing is loaded, so the controls show whatever defaults the new
                ' object holds.
                ShowFrObj()
            End If
        Else
        End If
        '数据输入过程控制开始
        '每行明细的处理事件
        nmLogiQtyPerPkg.AttEvents = "onkeyup|OnCheckAmount()"
        ' Each quantity, price, per-unit volume or weight, and dimension box calls the client-side
        ' OnCheckAmount on every key release. These are set on every request, not just the first.
        nmLogiItemQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemPerVol.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemPerWT.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemLen.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemWid.AttEvents = "onkeyup|OnCheckAmount()"
        nmLogiItemHei.AttEvents = "onkeyup|OnCheckAmount()"

        ' The caption and tooltip come from numbered field captions through the service instead of
        ' fixed text.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        '通用选择编号的选择参数
        mtLogiItemCargoNo.SelPara = "MTMaterialNo"
        '数据输入过程控制结束
        PrvCheck()  '权限控制
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then       '修改已有的数据
            ' Reloading the stored row first means properties that SaveToObj does not touch keep
            ' their database values. Only the mapped fields are overwritten by the user's input.
            If oLogiItem.LoadFromDB(m_lKeyID) Then      '读取数据库中数据
                SaveToObj()
                If oLogiItem.SaveToDB() Then
                    ' The updated status is recorded in ViewState only on success. On failure it
                    ' is left unchanged and the error text is built instead.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.OBJ_UPDATED
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oLogiItem.ObjStatus) & "Save Data Error!" & oLogiItem.ErrorMessage
                    '如有多个按钮向同一ObjStatus赋值，或有无按钮但改变了界面值，应单独设置标志，不能根据ObjStatus设置
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oLogiItem.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else                    '增加新的数据
            ' A new item is linked to its parent order only when a positive parent key exists.
            ' Otherwise LogiOrderID keeps the object's default.
            If m_lFatherID > 0 Then oLogiItem.LogiOrderID = m_lFatherID
            SaveToObj()
            If oLogiItem.SaveToDB() Then
                '保存成功，将新增加的对象定位在首记录及当前记录,并返回查询页面
                PageAfterSaveInit(oLogiItem.LogiItemID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oLogiItem.ErrorMessage  '自己重新构建错误，不要修改oLogiItem.ErrorMessage 
                '如有多个按钮向同一ObjStatus赋值，或有无按钮但改变了界面值，应单独设置标志，不能根据ObjStatus设置
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every object property into its matching control, including computed totals such as
    ''' amount, total weight and total volume.
    ''' </summary>
    Private Sub ShowFrObj()
        ctLogiItemType.Value = oLogiItem.LogiItemType
        txtLogiItemRow.Value = oLogiItem.LogiItemRow
        nmLogiItemQty.Value = oLogiItem.LogiItemQty
        nmLogiItemPri.Value = oLogiItem.LogiItemPri
        nmLogiItemAmount.Value = oLogiItem.LogiItemAmount
        mtLogiItemCargoNo.Value = oLogiItem.LogiItemCargoNo
        txtLogiItemStyleNo.Value = oLogiItem.LogiItemStyleNo
        txtLogiItemCodeNo.Value = oLogiItem.LogiItemCodeNo
        txtLogiItemCargoModel.Value = oLogiItem.LogiItemCargoModel
        txtLogiItemDesc.Value = oLogiItem.LogiItemDesc
        txtLogiItemNote.Value = oLogiItem.LogiItemNote
        ctLogiItemStatus.Value = oLogiItem.LogiItemStatus
        nmLogiItemLen.Value = oLogiItem.LogiItemLen
        nmLogiItemWid.Value = oLogiItem.LogiItemWid
        nmLogiItemHei.Value = oLogiItem.LogiItemHei
        nmLogiItemPerVol.Value = oLogiItem.LogiItemPerVol
        nmLogiItemPerNetWT.Value = oLogiItem.LogiItemPerNetWT
        nmLogiItemPerWT.Value = oLogiItem.LogiItemPerWT
        nmLogiItemWT.Value = oLogiItem.LogiItemWT
        nmLogiItemVol.Value = oLogiItem.LogiItemVol
        nmLogiPkgQty.Value = oLogiItem.LogiPkgQty
        nmLogiQtyPerPkg.Value = oLogiItem.LogiQtyPerPkg
        txtLogiItemColor.Value = oLogiItem.LogiItemColor
        txtLogiItemCode.Value = oLogiItem.LogiItemCode
        txtLogiItemHSCode.Value = oLogiItem.LogiItemHSCode
        txtLocationNote.Value = oLogiItem.LocationNote
        dtProductionDate.Value = oLogiItem.ProductionDate
        dtExpiryDate.Value = oLogiItem.ExpiryDate
        txtLogiItemPackage.Value = oLogiItem.LogiItemPackage
        mtLoadingAddrNo.Value = oLogiItem.LoadingAddrNo
        mtDeliveryAddrNo.Value = oLogiItem.DeliveryAddrNo
        txtLogiItemMatch1No.Value = oLogiItem.LogiItemMatch1No
        txtLogiItemMatch2No.Value = oLogiItem.LogiItemMatch2No
        txtLogiItemMatch3No.Value = oLogiItem.LogiItemMatch3No
        txtLogiItemMatch4No.Value = oLogiItem.LogiItemMatch4No
        txtLogiItemMatch5No.Value = oLogiItem.LogiItemMatch5No
        txtLogiItemMatch6No.Value = oLogiItem.LogiItemMatch6No
        txtLogiItemMatch7No.Value = oLogiItem.LogiItemMatch7No

    End Sub
    ''' <summary>
    ''' Assigns control values straight to properties with no checks here. Amount, weight and volume
    ''' totals are taken as displayed, not recomputed on the server. Any type conversion is left to
    ''' the assignments themselves.
    ''' </summary>
    Private Sub SaveToObj()
        oLogiItem.LogiItemType = ctLogiItemType.Value
        oLogiItem.LogiItemRow = txtLogiItemRow.Value
        oLogiItem.LogiItemQty = nmLogiItemQty.Value
        oLogiItem.LogiItemPri = nmLogiItemPri.Value
        oLogiItem.LogiItemAmount = nmLogiItemAmount.Value
        oLogiItem.LogiItemCargoNo = mtLogiItemCargoNo.Value
        oLogiItem.LogiItemStyleNo = txtLogiItemStyleNo.Value
        oLogiItem.LogiItemCodeNo = txtLogiItemCodeNo.Value
        oLogiItem.LogiItemCargoModel = txtLogiItemCargoModel.Value
        oLogiItem.LogiItemDesc = txtLogiItemDesc.Value
        oLogiItem.LogiItemNote = txtLogiItemNote.Value
        oLogiItem.LogiItemStatus = ctLogiItemStatus.Value
        oLogiItem.LogiItemLen = nmLogiItemLen.Value
        oLogiItem.LogiItemWid = nmLogiItemWid.Value
        oLogiItem.LogiItemHei = nmLogiItemHei.Value
        oLogiItem.LogiItemPerVol = nmLogiItemPerVol.Value
        oLogiItem.LogiItemPerNetWT = nmLogiItemPerNetWT.Value
        oLogiItem.LogiItemPerWT = nmLogiItemPerWT.Value
        oLogiItem.LogiItemWT = nmLogiItemWT.Value
        oLogiItem.LogiItemVol = nmLogiItemVol.Value
        oLogiItem.LogiPkgQty = nmLogiPkgQty.Value
        oLogiItem.LogiQtyPerPkg = nmLogiQtyPerPkg.Value
        oLogiItem.LogiItemColor = txtLogiItemColor.Value
        oLogiItem.LogiItemCode = txtLogiItemCode.Value
        oLogiItem.LogiItemHSCode = txtLogiItemHSCode.Value
        oLogiItem.LocationNote = txtLocationNote.Value
        oLogiItem.ProductionDate = dtProductionDate.Value
        oLogiItem.ExpiryDate = dtExpiryDate.Value
        oLogiItem.LogiItemPackage = txtLogiItemPackage.Value
        oLogiItem.LoadingAddrNo = mtLoadingAddrNo.Value
        oLogiItem.DeliveryAddrNo = mtDeliveryAddrNo.Value
        oLogiItem.LogiItemMatch1No = txtLogiItemMatch1No.Value
        oLogiItem.LogiItemMatch2No = txtLogiItemMatch2No.Value
        oLogiItem.LogiItemMatch3No = txtLogiItemMatch3No.Value
        oLogiItem.LogiItemMatch4No = txtLogiItemMatch4No.Value
        oLogiItem.LogiItemMatch5No = txtLogiItemMatch5No.Value
        oLogiItem.LogiItemMatch6No = txtLogiItemMatch6No.Value
        oLogiItem.LogiItemMatch7No = txtLogiItemMatch7No.Value

    End Sub
    Private Sub PrvCheck()  '权限控制
        ' Passes zero and the current object to the base page's permission check, which runs at
        ' the end of every Page_Load.
        PageChkPrvObject(0, oLogiItem)
    End Sub
End Class
