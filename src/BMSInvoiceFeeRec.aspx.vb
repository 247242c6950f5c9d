' Edits the unit price, unit and amount of one invoice fee line chosen by the InvoiceFee request
' value. The first request loads the line into three numeric inputs; the save button reloads the
' line, copies the inputs over it and saves through SvcInvoiceFee. lOK records the outcome, and
' each error also sets m_strErrorMsg.
Imports Tatium.AWFinMain
Imports AWSysBase

Partial Public Class BMSInvoiceFeeRec
    Inherits AWWebSvrCtl.SysPageBase
    Dim linvoiceFeeid As Integer = 0
    ''' <summary>
    ''' -1 means no outcome yet, 0 means an error with m_strErrorMsg set, and 1 means the save
    ''' succeeded.
    ''' </summary>
    Public lOK As Integer = -1
    Protected objInvoiceFee As New SvcInvoiceFee

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objInvoiceFee.SetService(G_objService)
        linvoiceFeeid = G_objService.SB_MyVal(Request.Item("InvoiceFee"))
        ' Inputs are filled only on the first load, so on a postback the values the user typed are
        ' kept for the save handler.
        If Not IsPostBack Then
            If linvoiceFeeid > 0 Then

                If objInvoiceFee.LoadFromDB(linvoiceFeeid) = True Then
                    Me.nmUnitPrice.Value = objInvoiceFee.UnitPrice
                    Me.nmUnit.Value = objInvoiceFee.Unit
                    Me.nmFeeAmount.Value = objInvoiceFee.FeeAmount
                Else
                    m_strErrorMsg = "数据加载失败！"
                    lOK = 0
                End If
            Else
                m_strErrorMsg = "未指定明细"
                lOK = 0
            End If
        End If

        ' The key-up handlers are attached on every request, postbacks included, because this line
        ' is outside the IsPostBack block.
        Me.nmUnit.AttEvents = "onkeyup|UpUnit()"
        Me.nmUnitPrice.AttEvents = "onkeyup|UpUnitPrice()"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' The key is read again from the request because page fields do not survive between
        ' requests.
        linvoiceFeeid = G_objService.SB_MyVal(Request.Item("InvoiceFee"))

        If linvoiceFeeid > 0 Then
            objInvoiceFee.SetService(G_objService)
            objInvoiceFee.ObjStatus = SysConst.SysObjStatusConstants.gc_lEditStatus
            ' If this load fails, nothing is saved and an error message is set.
            If objInvoiceFee.LoadFromDB(linvoiceFeeid) = True Then
                Dim lInvoiceID As Integer = objInvoiceFee.InvoiceID
                ' All three values are taken as entered; the server does not recompute FeeAmount
                ' from UnitPrice and Unit.
                objInvoiceFee.UnitPrice = Me.nmUnitPrice.Value
                objInvoiceFee.Unit = Me.nmUnit.Value
                objInvoiceFee.FeeAmount = Me.nmFeeAmount.Value
                If objInvoiceFee.SaveToDB = True Then
                    Response.Write("<script>alert('Save Successfully!');G_DialogClose();</script>")
                    lOK = 1
                    Exit Sub
                Else
                    ' The object's own ErrorMessage is appended so that the cause of the save
                    ' failure reaches the page.
                    m_strErrorMsg = "Save Data Error!" + objInvoiceFee.ErrorMessage
                    lOK = 0
                End If
            Else
                m_strErrorMsg = "数据加载失败！"
                lOK = 0
            End If
        Else
            m_strErrorMsg = "未获取到费用ID，保存失败"
            lOK = 0
        End If

    End Sub
End Class
