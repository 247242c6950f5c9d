''' <summary>
''' Drives an edit page for one voucher held in oVoucher, picked by the MainKey query value, where a
''' key above zero means an existing record. On the first request it either loads that record and
''' copies it into the controls through ShowFrObj, or seeds a new voucher with the current time, a
''' parameter value and type 2. The save, confirm and copy buttons call oVoucher methods and reply
''' with script written into the response, mostly an alert plus a redirect to this page with the
''' record key so it reloads from the database. SaveToObj is the reverse of ShowFrObj and runs after
''' the object is loaded or cleared, so form values land on it just before SaveToDB.
''' </summary>
Public Class FinOtherVoucherRec
    Inherits AWWebSvrCtl.SysPageBase
    '向账效凭证
    Public oVoucher As New Fennoza.AWFinMain.FinVoucher
    ''' <summary>
    ''' Read again from the query on every request, postbacks included, so the button handlers see
    ''' the same key that the first load used.
    ''' </summary>
    Public lMainKey As Integer

    Private Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The service is attached before any other oVoucher call in the request.
        oVoucher.SetService(G_objService)

        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        '如果是新增一条记录，则所需的数据初始化
        If Not IsPostBack Then
            '如果主键不为空，读取业务对象记录
            If lMainKey > 0 Then
                If oVoucher.LoadFromDB(lMainKey) Then '获取数据对象
                    ShowFrObj()
                    ' Shown only, never copied back by SaveToObj; for example 500 and 300 give
                    ' 200.
                    Me.nmDifference.Value = oVoucher.VPayMakeAmount - oVoucher.VPayMakeCreditAmount
                    ' Once the voucher date holds anything but 1900-01-01, the user can no longer
                    ' change it.
                    If Me.dtVoucherDate.Value <> CDate("1900-01-01") Then
                        dtVoucherDate.Locked = True
                    End If
                Else
                    '显示“数据读取失败”
                    m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
                End If
                ' Runs even when loading failed, so it tests whatever flags the object holds then;
                ' either flag equal to 1 locks the form.
                If oVoucher.VOverFlag = 1 Or oVoucher.VConfirmFlag = 1 Then
                    PageLockForm()
                End If
            Else
                oVoucher.MakingDate = Now()
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.VoucherType = 2 '向账
                ShowFrObj()
            End If
        Else

        End If

        ' Comes after PageLockForm, so Copy stays usable on locked vouchers.
        PageUnLockCtrl(BtnCopy)
        CtlTabExt1.FormPageIndex = 70202
        ' For a new record this passes whatever VoucherID the unsaved object holds.
        CtlTabExt1.TabPara(0) = oVoucher.VoucherID
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnOK_ServerClick(sender As Object, e As EventArgs) Handles BtnOK.ServerClick
        DoOK()
    End Sub

    Private Sub BtnCopy_ServerClick(sender As Object, e As System.EventArgs) Handles BtnCopy.ServerClick
        If lMainKey > 0 Then
            Dim lNewKey As Integer = -1
            ' CopyFin fills lNewKey by reference, and a window opens only when it is above zero.
            If Not oVoucher.CopyFin(lMainKey, lNewKey) Then
                Response.Write("<script>alert('" + oVoucher.ErrorMessage + "');</script>")
            Else '复制成功，打开新行
                If lNewKey > 0 Then
                    ' GetLeftPart(Path) drops the current query string, so only the new MainKey is
                    ' sent.
                    Response.Write("<script>window.open('" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & lNewKey & "',"","");</script>")
                End If
            End If
        Else
            Response.Write("<script>alert('主键值不存在!');</script>")
        End If
    End Sub

    Public Function DoOK() As Boolean

        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)

            ' Works on the stored record by key, so unsaved edits on the form are not included.
            If oVoucher.SetVoucherFinish(lMainKey) Then

                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                Response.Write("<script>alert('Save Data Error! " & oVoucher.ErrorMessage & "');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If

    End Function

    ''' <summary>
    ''' The date check comes first, and a rejection stops before anything is written. An update
    ''' reloads the record and passes the ISChange gate before form values overwrite it. Fields
    ''' missing from the form keep their stored values.
    ''' </summary>
    Private Function DoSave() As Boolean
        '检查是否禁止登账
        If Not oVoucher.GetVouDate(Me.dtVoucherDate.Value, 2) Then
            Response.Write("<script>alert('" & oVoucher.ErrorMessage & "');</script>")
            DoSave = False
            Exit Function
        End If

        '如果主键不为空，则更新业务对象记录，否则新增一条并获得主键值
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            oVoucher.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.修改 '2，修改

            If oVoucher.LoadFromDB(lMainKey) Then
                If Not oVoucher.ISChange(lMainKey) Then
                    Response.Write("<script>alert('" & oVoucher.ErrorMessage & "');</script>")
                    DoSave = False
                Else
                    SaveToObj()
                    If oVoucher.SaveToDB() Then '保存成功
                        ' The save is already done here, so a failure only logs and sets the
                        ' message, with no redirect.
                        If Not oVoucher.SetVoucherCreditDebitAmount(lMainKey) Then
                            G_objService.Sys_WriteDebug("错误提示：", oVoucher.ErrorMessage)
                            m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                            Exit Function
                        End If
                        Response.Write("<script>alert('Save Successfully!');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
                    Else
                        m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                    End If
                End If
            End If
        Else
            oVoucher.SetService(G_objService)
            ' Clearing before SaveToObj keeps no values from earlier loads in the new record.
            oVoucher.ClearData(False)
            oVoucher.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.新增 '0，新增

            SaveToObj()
            ' Set after SaveToObj, so the generated code replaces any code typed on the form.
            oVoucher.VoucherCode = oVoucher.FlowNo(0)

            '插入新记录
            If oVoucher.SaveToDB() Then
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
            End If

        End If
    End Function

    ''' <summary>
    ''' Maps the same fourteen fields as SaveToObj, so a new field must be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.dtMakingDate.Value = oVoucher.MakingDate
        Me.mtMakingPersonNo.Value = oVoucher.MakingPersonNo
        Me.dtVoucherDate.Value = oVoucher.VoucherDate
        Me.txtVoucherCode.Value = oVoucher.VoucherCode
        Me.txtVoucherNote.Value = oVoucher.VoucherNote
        Me.ctVoucherType.Value = oVoucher.VoucherType
        Me.ctVOverFlag.Value = oVoucher.VOverFlag
        Me.dtVOverDate.Value = oVoucher.VOverDate
        Me.mtVOverPersonNo.Value = oVoucher.VOverPersonNo
        Me.nmVPayMakeAmount.Value = oVoucher.VPayMakeAmount
        Me.nmVPayMakeCreditAmount.Value = oVoucher.VPayMakeCreditAmount
        Me.ctVConfirmFlag.Value = oVoucher.VConfirmFlag
        Me.mtVConfirmPersonNo.Value = oVoucher.VConfirmPersonNo
        Me.dtVConfirmDate.Value = oVoucher.VConfirmDate
    End Sub

    Private Sub SaveToObj()
        oVoucher.MakingDate = Me.dtMakingDate.Value
        oVoucher.MakingPersonNo = Me.mtMakingPersonNo.Value
        oVoucher.VoucherDate = Me.dtVoucherDate.Value
        oVoucher.VoucherCode = Me.txtVoucherCode.Value
        oVoucher.VoucherNote = Me.txtVoucherNote.Value
        oVoucher.VoucherType = Me.ctVoucherType.Value
        oVoucher.VOverFlag = Me.ctVOverFlag.Value
        oVoucher.VOverDate = Me.dtVOverDate.Value
        oVoucher.VOverPersonNo = Me.mtVOverPersonNo.Value
        oVoucher.VPayMakeAmount = Me.nmVPayMakeAmount.Value
        oVoucher.VPayMakeCreditAmount = Me.nmVPayMakeCreditAmount.Value
        oVoucher.VConfirmFlag = Me.ctVConfirmFlag.Value
        oVoucher.VConfirmPersonNo = Me.mtVConfirmPersonNo.Value
        oVoucher.VConfirmDate = Me.dtVConfirmDate.Value

    End Sub
    ''' <summary>
    ''' Called at the end of every Page_Load, but its body is empty, so it changes nothing.
    ''' </summary>
    Private Sub PrvCheck()

    End Sub
End Class
