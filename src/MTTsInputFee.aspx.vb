' Edits one input fee record held in oDan, read from MainKey, MainNo and CreditDebitType in the
' query. On first load a positive MainKey loads that record and marks it saved; otherwise a new
' record gets defaults. The record id and save status are kept in ViewState across postbacks.
' ShowFrObj copies the record into the form controls and SaveToObj copies them back. DoSave uses
' the stored status to insert under the MainNo group or to reload by the stored key and update,
' and DoNew resets the status and key so the next save inserts.
Imports System.Web
Imports System.Web.SessionState

Public Class MTTsInputFee
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new object is built for each request, so on postback it holds nothing loaded earlier until
    ''' DoSave reloads it.
    ''' </summary>
    Public oDan As New AWSvcMain.TsInputFee
    Public strMainNo As String
    Public lCreditDebitType As String

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        oDan.SetService(G_objService)
        ' Read on every request, including postbacks, so DoSave can stamp MainNo as the fee group
        ' of a new record.
        strMainNo = G_objService.SB_MyTrim(Request("MainNo"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        
        Dim status As AWSysBase.SysConst.SysObjStatusConstants = AWSysBase.SysConst.SysObjStatusConstants.Status_View
        Dim ID As Integer
        If IsPostBack = False Then
            ID = G_objService.SB_MyVal(Request("MainKey"))
            ' A missing or non-positive key is stored as -1, marking that no record exists yet.
            If ID > 0 Then
                Me.ViewState("VS_IDKey") = ID
            Else
                Me.ViewState("VS_IDKey") = -1
            End If

            If ID > 0 Then
                'load from db 
                If oDan.LoadFromDB(ID) = True Then
                    ' Save status tells later postbacks that the record exists, so DoSave updates
                    ' it instead of inserting.
                    status = AWSysBase.SysConst.SysObjStatusConstants.Status_Save
                    Me.ViewState("VS_ObjStatus") = status

                    ShowFrObj()
                Else
                    ' VS_ObjStatus is not set on this path, and the error is also written straight
                    ' into the response.
                    m_strErrorMsg = "Load Data Error!" & oDan.ErrorMessage
                    Response.Write(oDan.ErrorMessage)
                End If


            Else
                'new 
                oDan.CreditDebitType = lCreditDebitType
                ' Defaults shown on a blank form until the user changes them.
                oDan.AccountType = 2
                oDan.UnitType = 12

                ShowFrObj()

            End If
        Else
            'not first entry
        End If
        ' Captions are set on every request, postbacks included, from fixed caption ids.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        BtnNew.Value = G_objService.DB_GetFieldCaption(7004000)
        BtnNew.Attributes("title") = G_objService.DB_GetFieldCaption(7004001)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnNew_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        DoNew()
    End Sub

    Private Function DoSave() As Boolean
        ' The status kept in ViewState picks the branch: View inserts a new record and Save
        ' updates the stored one.
        Dim objStatus As AWSysBase.SysConst.SysObjStatusConstants = modGlobal.G_GetFormObjStatus(Me.ViewState("VS_ObjStatus"))

        oDan.SetService(G_objService)
        'now save according to objStatus
        Select Case objStatus
            Case AWSysBase.SysConst.SysObjStatusConstants.Status_View
                '新建，或者是数据装入
                oDan.FeeGroupNo = strMainNo
                SaveToObj()
                If oDan.SaveToDB() = True Then
                    '设置为加载完成状态，
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Status_Save
                    ' Keeping the new id makes a second click update the record. For example, an
                    ' insert that returns id 57 stores 57, so the next save loads record 57 and
                    ' overwrites it.
                    Me.ViewState("VS_IDKey") = oDan.InputFeeID
                    PageAfterSaveInit(Convert.ToString(oDan.InputFeeID), "MainNo=" & strMainNo, 1)

                Else
                    m_strErrorMsg = "Save Data Error!" & oDan.ErrorMessage
                End If
            Case AWSysBase.SysConst.SysObjStatusConstants.Status_Save
                Dim strKey As String = modGlobal.G_GetFormIDKeyStr(Me.ViewState("VS_IDKey"))
                ' Reloading first means fields that SaveToObj never sets, such as FeeGroupNo and
                ' InputFeeID, keep their stored values.
                If oDan.LoadFromDB(strKey) = True Then
                    '将数据从界面取回：
                    '修改模式：
                    SaveToObj()
                    If oDan.SaveToDB() = True Then
                        Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Status_Save
                    Else
                        m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oDan.ObjStatus)) & "Save Data Error!" & oDan.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oDan.ErrorMessage & "Key=" & Convert.ToString(strKey)
                End If

        End Select


    End Function

    ''' <summary>
    ''' Clearing the status and key makes the next save insert. Only some control values are carried
    ''' into the fresh object, so fields such as FeeTypeNo, Discount and FeeRule show whatever the
    ''' new object holds.
    ''' </summary>
    Private Function DoNew() As Boolean
        Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.Status_View
        Me.ViewState("VS_IDKey") = -1
        ' Copies the current choices so the blank form keeps them.
        If IsPostBack = True Then
            oDan.FeeObjectType = ctFeeObjectType.Value
            oDan.CreditDebitType = ctCreditDebitType.Value
            oDan.CurrencyType = ctCurrencyType.Value
            oDan.AccountType = ctAccountType.Value
            '付款方式
            oDan.FeePayType = ctFeePayType.Value
            '丢失段值
            oDan.UnitType = ctUnitType.Value
            oDan.Note = txtNote.Value
            oDan.UnitPrice = nmUnitPrice.Value
            oDan.TaxAmount = ctTaxAmount.Value
            oDan.DefObjectNo = mtDefObjectNo.Value
            oDan.MinFee = nmMinFee.Value
            oDan.UnitType1 = ctUnitType1.Value
            oDan.CarType = ctCarType.Value
            oDan.UnitPriceCC = nmUnitPriceCC.Value
        End If
        
        '新建业务处理：
        'then show
        ShowFrObj()

    End Function

    ''' <summary>
    ''' Fills every control from oDan. Money fields go through CDbl and the tax control through CInt
    ''' to match the control value types.
    ''' </summary>
    Private Sub ShowFrObj()
        mtFeeTypeNo.Value = oDan.FeeTypeNo
        ctCurrencyType.Value = oDan.CurrencyType
        ctCreditDebitType.Value = oDan.CreditDebitType
        ctAccountType.Value = oDan.AccountType
        '付款方式
        ctFeePayType.Value = oDan.FeePayType
        '收费类型
        ctFeeObjectType.Value = oDan.FeeObjectType
        nmUnitPrice.Value = CDbl(oDan.UnitPrice)
        '丢失段值
        ctUnitType.Value = oDan.UnitType
        txtNote.Value = oDan.Note
        nmMinFee.Value = CDbl(oDan.MinFee)
        nmDiscount.Value = CDbl(oDan.Discount)
        '丢失段值
        ctUnitType1.Value = oDan.UnitType1
        mtDefObjectNo.Value = oDan.DefObjectNo
        ctTaxAmount.Value = CInt(oDan.TaxAmount)
        txtFeeRule.Value = oDan.FeeRule
        ctInputFeeType.Value = oDan.InputFeeType
        nmStkFromDayCount.Value = oDan.StkFromDayCount
        nmStkToDayCount.Value = oDan.StkToDayCount
        ctCarType.Value = oDan.CarType
        nmUnitPriceCC.Value = CDbl(oDan.UnitPriceCC)
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj and must list the same fields, or a field shown on the form would be lost
    ''' on save.
    ''' </summary>
    Private Sub SaveToObj()

        '将数据从界面取回：
        '修改模式：
        oDan.FeeTypeNo = mtFeeTypeNo.Value
        oDan.CurrencyType = ctCurrencyType.Value
        oDan.CreditDebitType = ctCreditDebitType.Value
        oDan.AccountType = ctAccountType.Value
        '付款方式
        oDan.FeePayType = ctFeePayType.Value
        '收费类型
        oDan.FeeObjectType = ctFeeObjectType.Value
        oDan.UnitPrice = nmUnitPrice.Value
        '丢失段值
        oDan.UnitType = ctUnitType.Value
        oDan.Note = txtNote.Value
        oDan.MinFee = nmMinFee.Value
        oDan.Discount = nmDiscount.Value
        oDan.UnitType1 = ctUnitType1.Value
        oDan.DefObjectNo = mtDefObjectNo.Value
        oDan.TaxAmount = ctTaxAmount.Value
        oDan.FeeRule = txtFeeRule.Value
        oDan.InputFeeType = ctInputFeeType.Value
        ' Day counts are rounded to three decimals before storing, so 2.34567 becomes 2.346.
        oDan.StkFromDayCount = Math.Round(nmStkFromDayCount.Value, 3)
        oDan.StkToDayCount = (Math.Round(nmStkToDayCount.Value, 3))
        oDan.CarType = ctCarType.Value
        oDan.UnitPriceCC = nmUnitPriceCC.Value

    End Sub

End Class
