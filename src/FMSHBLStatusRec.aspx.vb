''' <summary>
''' Code-behind for a web page that binds server fields to the controls declared in its markup, plus
''' a save button, and inherits its shared page behaviour from SysPageBase. Most statuses appear as
''' a triple of flag selector, date and person picker (close, lock fee, in/out, change, finance, and
''' the unnamed Ctlconst7 group), while cash has only a flag and a date. On each request the Init
''' handler runs before the Load handler, and neither adds logic here.
''' </summary>
Public Class FMSHBLStatusRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' ASP.NET fills each Protected field from the markup control whose ID matches the field name,
    ''' so renaming a field means renaming that control's ID too, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Ctlconst2 As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents Ctlconst3 As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctSupplyType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctStatusHBillType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCashFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtCashDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctMBLCloseFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtMBLCloseDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtMBLClosePerNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctLockFeeFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtLockFeeDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtLockFeePersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents Ctlconst7 As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents CtlDate3 As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents CtlMT3 As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctIOType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtIODate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtIOPerNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctChFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtChDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtChPerNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctFinFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtFinDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtFinPerNo As AWWebSvrCtl.CustomControls.CtlMT
    ''' <summary>
    ''' The department, operator, order date and planning fields stand apart from the status triples
    ''' and are not tied to any flag selector.
    ''' </summary>
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtBLOPNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtOrderDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtSDepNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents CtlMT10 As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtPlanDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtMBLSaveDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtMBLAddDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents CtlNumber6 As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents CtlNumber1 As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents CtlNumber2 As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' The Init event fires before Load, so the designer setup call always runs before Page_Load on
    ''' every request.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Page_Load runs on first requests and postbacks alike; because its body is empty, control
    ''' values come only from the markup, view state or the base class.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
