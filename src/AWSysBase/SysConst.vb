Namespace Global.AWSysBase
    ''' <summary>
    ''' The system's enums. A name stands for the value its callers use it as; several names of one
    ''' meaning share a value.
    ''' </summary>
    Public Class SysConst

        ''' <summary>
        ''' State of a record on a form (ViewState "VS_ObjStatus") and of a business object
        ''' (ObjStatus): 0 = new, not yet in the database; 1 = in the database (loaded or saved).
        ''' The ewAfterSave* values tell PageAfterSaveInit whether a record was added (0) or
        ''' updated (1).
        ''' </summary>
        Public Enum SysObjStatusConstants
            sysStCreateNew = 0
            sysStSearchLoad = 1
            SysObjStatus_Load = 1
            SysObjStatusView = 1
            SysObjStatus_SavedToDB = 1
            OBJECTSTATUS_EXIST = 1
            SheetOldSaved = 1
            SB_ObjLoadedUnchanged = 1
            sbEdit = 1
            SOS_Saved = 1
            ewObjStatusUpdate = 1
            ewAfterSaveAdd = 0
            ewAfterSaveUpdate = 1
        End Enum

        ''' <summary>
        ''' What a right on a form lets its holder do: 0 = the form is shown with all it offers.
        ''' </summary>
        Public Enum PrvFormOperatorConstants
            sysPrvShow = 0
            DeleteVisible = 0
        End Enum

        ''' <summary>Numbers of the login parameters (SysServer.LG_GetParaStr).</summary>
        Public Enum LoginParas
            LG_EmNo = 101
        End Enum

        ''' <summary>Maintain types (SysMaintainType.MaintainType).</summary>
        Public Enum MaintainTypeConstants
            MT_Object = 7
        End Enum

        ''' <summary>Constant lists read by CO_ConvertToString (SysConst.ConstTypeID).</summary>
        Public Enum AllConstants
            ConstSQLOperator = 7
        End Enum

    End Class
End Namespace
