Option Strict On
Option Explicit On


Partial Public Class WMSOutPreItemDtlViewLst

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''Ctllistview1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctllistview1 As Global.AWWebSvrCtl.CustomControls.CtlListView

    '''<summary>
    '''Ctllistview2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctllistview2 As Global.AWWebSvrCtl.CustomControls.CtlListView
End Class
