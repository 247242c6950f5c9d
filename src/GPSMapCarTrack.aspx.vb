Imports System
Imports System.Data.SqlClient
Imports ADODB
Imports System.Web
Imports AWWebSvrCtl

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class GPSMapCarTrack
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Filled by Page_Load with comma-separated entries shaped like
    ''' ['longitude','latitude','image','speed','yyyy-MM-dd HH:mm:ss'], with no trailing comma;
    ''' stays empty when no rows match.
    ''' </summary>
    Public strArray As String = ""
    ''' <summary>
    ''' Taken from the FromType request value in Page_Load; nothing else in this class reads it.
    ''' </summary>
    Public lFromType As Integer = 0
    

    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles MyBase.Init
        m_bCheckLogin = True
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '2017-3-14
        '修改起始λ置 只显示车辆 的历史轨迹
        Dim adoGPSRecord As New Recordset
        Dim I As Integer

        '新增3项
        Dim Driver As String = G_objService.SB_MyTrim(HttpContext.Current.Request.Item("Driver"))
        Dim MinTime As String = G_objService.SB_MyTrim(HttpContext.Current.Request.Item("MinTime"))
        Dim MaxTime As String = G_objService.SB_MyTrim(HttpContext.Current.Request.Item("MaxTime"))
        lFromType = G_objService.SB_MyVal(HttpContext.Current.Request.Item("FromType"))
        ' Single quotes in the three request values are doubled before they are concatenated in,
        ' and ordering by GPSTime keeps both branches below in time order.
        Dim strSqlGPS As String = "Select * from SysGPS Where Driver='" & Replace(Driver, "'", "''") & "' and GPSTime>='" & Replace(MinTime, "'", "''") & "' and GPSTime<='" & Replace(MaxTime, "'", "''") & "' Order By GPSTime"

        ' A static cursor gives RecordCount a real row count, which both branches depend on.
        G_objService.DB_GetRecordSet(adoGPSRecord, strSqlGPS, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        ' Fewer than 300 rows are emitted in full; otherwise the branch below samples them.
        If adoGPSRecord.RecordCount < 300 Then
            For I = 0 To adoGPSRecord.RecordCount - 1
                strArray = strArray & "['" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Longitude").Value) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Latitude").Value) & "','" & GetGPSImage(G_objService.SB_MyVal(adoGPSRecord.Fields("Direction").Value)) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Speed").Value) & "','" & Format(adoGPSRecord.Fields("GPSTime").Value, "yyyy-MM-dd HH:mm:ss") & "'],"
                adoGPSRecord.MoveNext()
            Next
        Else

            '2017
            '3期轨迹 将轨迹条数大于300的 入库 300个 取模入库
            Dim lTmpMod As Integer = 0 '余数
            Dim lTmpDouble As Double = 0 '除数--精度处理
            Dim lTmpUsed As Integer = 0 '取模库中当前的下标
            Dim lTmpElseMove As Integer = 0 '取模后剩余移动指针
            lTmpDouble = adoGPSRecord.RecordCount / 300
            For I = 0 To 299
                lTmpMod = CInt(Math.Round(lTmpDouble * I, 0))
                ' Number of rows to advance from the previously emitted row to the new target; at
                ' I=0 it is 0, so the first row is emitted without moving.
                lTmpElseMove = lTmpMod - lTmpUsed
                If lTmpElseMove >= 1 Or I = 0 Then
                    For lTmpJ As Integer = 0 To lTmpElseMove - 1
                        ' Stops the cursor from moving past the last row when the target is near
                        ' the end.
                        If (lTmpMod + lTmpJ) < adoGPSRecord.RecordCount Then adoGPSRecord.MoveNext()
                    Next
                    strArray = strArray & "['" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Longitude").Value) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Latitude").Value) & "','" & GetGPSImage(G_objService.SB_MyVal(adoGPSRecord.Fields("Direction").Value)) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Speed").Value) & "','" & Format(adoGPSRecord.Fields("GPSTime").Value, "yyyy-MM-dd HH:mm:ss") & "'],"
                    lTmpUsed = lTmpMod
                End If

            Next
            ' After the loop lTmpMod is Round(ratio*299), which the guard below compares to the
            ' row count; for 900 rows that is 897, so the final row 899 is appended as the track's
            ' endpoint.
            If lTmpMod < adoGPSRecord.RecordCount Then
                adoGPSRecord.MoveLast()
                strArray = strArray & "['" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Longitude").Value) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Latitude").Value) & "','" & GetGPSImage(G_objService.SB_MyVal(adoGPSRecord.Fields("Direction").Value)) & "','" & G_objService.SB_MyTrim(adoGPSRecord.Fields("Speed").Value) & "','" & Format(adoGPSRecord.Fields("GPSTime").Value, "yyyy-MM-dd HH:mm:ss") & "'],"
            End If
        End If

        ' Drops the trailing comma left by the last entry.
        If strArray.Length > 0 Then strArray = Left(strArray, strArray.Length - 1)
    End Sub

    ''' <summary>
    ''' Maps a heading in degrees to the nearest 45-degree image name, e.g. 100 gives P090; values
    ''' under 22 or from 338 up, including negatives, give P000.
    ''' </summary>
    Private Function GetGPSImage(lDirect As Integer) As String
        Dim strImage As String
        If lDirect >= 22 And lDirect < 67 Then
            strImage = "P045"
        ElseIf lDirect >= 67 And lDirect < 112 Then
            strImage = "P090"
        ElseIf lDirect >= 112 And lDirect < 157 Then
            strImage = "P135"
        ElseIf lDirect >= 157 And lDirect < 203 Then
            strImage = "P180"
        ElseIf lDirect >= 203 And lDirect < 248 Then
            strImage = "P225"
        ElseIf lDirect >= 248 And lDirect < 294 Then
            strImage = "P270"
        ElseIf lDirect >= 294 And lDirect < 338 Then
            strImage = "P315"
        Else
            strImage = "P000"
        End If
        Return strImage
    End Function
End Class
