' Reads shape data through a SysServer passed in by the caller. G_GetShapeXML fills an XML
' document via a SysFormList bound to that service, and G_GetAyalysisPrvSQL maps a record's
' PrvFormIdx to an attribute SQL string.
Imports AWSysBase

Module modShape
    Public Function G_GetShapeXML(ByVal G_objService As SysServer, ByRef oXML As System.Xml.XmlDocument, ByVal lShpIdx As Integer, ByVal bDetail As Boolean, ByVal strAttSQL As String) As Boolean
        On Error GoTo L0

        Dim obj As New SysFormList
        obj.SetService(G_objService)

        If obj.GetXMLShape(bDetail, lShpIdx, strAttSQL, oXML) Then
            Return True
        End If
        ' Reached when GetXMLShape reports failure, so the function returns its default value,
        ' False.
        Exit Function
L0:
        G_objService.Sys_WriteDebug("Error", ErrorToString)
        Return G_GetShapeXML
    End Function
    Public Function G_GetAyalysisPrvSQL(ByVal lType As Integer, ByVal G_objService As SysServer, ByVal lAnalysisIdx As Integer) As String
        G_GetAyalysisPrvSQL = ""
        Dim rsTemp As ADODB.Recordset

        ' lType 0 reads SysMonthGrp by MonthGrpIdx; any other value reads SysShpForm by
        ' ShapeFormIndex.
        If lType = 0 Then
            rsTemp = G_objService.DB_ExecSelectSQL("Select PrvFormIdx from SysMonthGrp Where MonthGrpIdx=" & lAnalysisIdx.ToString, False)
        Else
            rsTemp = G_objService.DB_ExecSelectSQL("Select PrvFormIdx from SysShpForm Where ShapeFormIndex=" & lAnalysisIdx.ToString, False)
        End If
        ' Returns an empty string when no row matches or PrvFormIdx is not positive, such as 0.
        If rsTemp.EOF = False Then
            If G_objService.SB_MyVal(rsTemp.Fields(0).Value) > 0 Then
                Return G_objService.PV_GetFormAttSQL(CInt(rsTemp.Fields(0).Value))
            Else
                Return ""
            End If

        Else
            Return ""
        End If

    End Function
End Module
