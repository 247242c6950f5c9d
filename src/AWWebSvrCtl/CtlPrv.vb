Namespace Global.AWWebSvrCtl
    ''' <summary>The login's rights as the pages and lists read them (SysPrevilige, SysPreviligeForm).</summary>
    Friend Module CtlPrv

        Friend Function UserNo(ByVal oPage As System.Web.UI.Page) As String
            Dim oSvc As AWSysBase.SysServer = CtlDB.Service(oPage)
            If oSvc Is Nothing Then Return ""
            Return oSvc.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
        End Function

        ''' <summary>True when the login's right group holds every right (SysPrevilige.AllPrvFlag = 1).</summary>
        Friend Function IsAllPrv(ByVal oSvc As AWSysBase.SysServer) As Boolean
            If oSvc Is Nothing Then Return False
            Dim oTable As DataTable = CtlDB.Table("Select AllPrvFlag From SysPrevilige Where PreviligeID=?", oSvc.LG_GetParaInt(104))
            Return oTable.Rows.Count > 0 AndAlso CtlDB.Num(oTable.Rows(0)(0)) = 1
        End Function

        ''' <summary>
        ''' The login's right on form lFormIdx: 0 all (also form 0 and a group with AllPrvFlag),
        ''' else SysPreviligeForm.PrvValue of the right group, -1 when it has none.
        ''' </summary>
        Friend Function FormPrvValue(ByVal oSvc As AWSysBase.SysServer, ByVal lFormIdx As Integer) As Integer
            If lFormIdx = 0 OrElse IsAllPrv(oSvc) Then Return 0
            If oSvc Is Nothing Then Return -1
            Dim oTable As DataTable = CtlDB.Table("Select PrvValue From SysPreviligeForm Where PreviligeID=? And PrvFormIdx=?", oSvc.LG_GetParaInt(104), lFormIdx)
            If oTable.Rows.Count = 0 Then Return -1
            Return CInt(CtlDB.Num(oTable.Rows(0)(0)))
        End Function

        ''' <summary>
        ''' The operations the login may do on object type lObjIdx: -1 (all) for type 0 and a group
        ''' with AllPrvFlag, else SysPreviligeObject.PrvOperator, -2 when the group has no row.
        ''' </summary>
        Friend Function ObjectPrvOperator(ByVal oSvc As AWSysBase.SysServer, ByVal lObjIdx As Integer) As Integer
            If lObjIdx = 0 OrElse IsAllPrv(oSvc) Then Return -1
            If oSvc Is Nothing Then Return -2
            Dim oTable As DataTable = CtlDB.Table("Select PrvOperator From SysPreviligeObject Where PreviligeID=? And PrvObjectIdx=?", oSvc.LG_GetParaInt(104), lObjIdx)
            If oTable.Rows.Count = 0 Then Return -2
            Return CInt(CtlDB.Num(oTable.Rows(0)(0)))
        End Function

        ''' <summary>The condition the login's rights add to list lFormIndex ("" for every right).</summary>
        Friend Function ListPrvAttSQL(ByVal oPage As System.Web.UI.Page, ByVal lFormIndex As Integer) As String
            Dim oSvc As AWSysBase.SysServer = CtlDB.Service(oPage)
            If oSvc Is Nothing OrElse lFormIndex <= 0 Then Return ""
            Dim strSQL As String = oSvc.PV_GetFormAttSQL(lFormIndex)
            If strSQL.Length > 0 AndAlso Not strSQL.TrimStart().StartsWith("And ", StringComparison.OrdinalIgnoreCase) Then strSQL = " And (" & strSQL & ")"
            Return If(strSQL.Length > 0, " " & strSQL, "")
        End Function
    End Module
End Namespace
