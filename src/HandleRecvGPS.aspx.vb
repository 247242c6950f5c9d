Imports System.Web

Imports ObneNia.modGlobal
Imports AWWebSvrCtl

Public Class HandleRecvGPS
    Inherits SysPageBase
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        ' Turns off the base page's login check before Load, so position reports are accepted
        ' without a session.
        m_bCheckLogin = False
    End Sub
    '各不同平台设计的GPS通讯规则，全部提供到这里
    '将客户端数据转储到数据库
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        'CompanyNo,EmployeeNo,Longitude,Latitude,GPSTime
        Dim strCompanyNo As String = G_objService.DB_GetSystemValue(SysKey.Sys_CompanyNo)
        Dim strEmployeeNo As String = G_objService.SB_MyTrim(Request("UserNo"))
        Dim strLongitude As String = G_objService.SB_MyTrim(Request("Longitude"))
        Dim strLatitude As String = G_objService.SB_MyTrim(Request("Latitude"))
        ' GPSType is passed on only to the forwarding URL; the inserted row always stores the
        ' literal 2.
        Dim iGPSType As Integer = G_objService.SB_MyVal(Request("GPSType"))
        ' Val reads a leading number and yields 0 for empty or non-numeric text, so a row is
        ' written only when both coordinates are non-zero; "121.47" and "31.23" pass, but "0" or
        ' "abc" skip everything.
        If Math.Abs(Val(strLongitude)) > 0 And Math.Abs(Val(strLatitude)) > 0 Then
            ' The Driver column gets the employee's name from CvtToUserName, not the number, with
            ' single quotes doubled for the SQL literal.
            Dim strSQL As String = "Insert Into SysGPS(Driver,Direction,Longitude,Latitude,GPSTime,GPSType) Values('" + Replace(CvtToUserName(strEmployeeNo), "'", "''") + "',"
            ' Invariant culture keeps '.' as the decimal separator whatever the server locale, so
            ' the numbers stay valid SQL.
            strSQL = strSQL + "0," + Val(strLongitude).ToString(System.Globalization.CultureInfo.InvariantCulture) + "," + Val(strLatitude).ToString(System.Globalization.CultureInfo.InvariantCulture) + ",'" + Format(Now, "yyyy-MM-dd HH:mm:ss") + " ',2)" 'GPSType=2是WebGPS
            If G_objService.DB_ExecUpdateSQL(strSQL, False) Then
                ' The forward runs only after the insert succeeds and sends the trimmed request
                ' text, not the Val-parsed numbers.
                Dim newUri As New Uri(ConfigurationManager.AppSettings("GPSRecvUrl") + "?CompanyNo=" + strCompanyNo + "&UserNo=" + strEmployeeNo + "&Longitude=" + strLongitude + "&Latitude=" + strLatitude + "&GPSType=" + CStr(iGPSType))
                Dim request As Net.HttpWebRequest = DirectCast(Net.WebRequest.Create(newUri), Net.HttpWebRequest)
                ' Ten-second limit; a timeout or error status makes GetResponse throw, and nothing
                ' here catches it.
                request.Timeout = 10000
                request.Method = "GET"
                Dim response = DirectCast(request.GetResponse, Net.HttpWebResponse)
                ' The body is ignored; closing releases the connection.
                response.Close()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the trimmed EmployeeNameC of the first MTEmployee row matching the number, or the
    ''' number itself when no row matches.
    ''' </summary>
    Private Function CvtToUserName(ByVal strUserNo As String) As String
        Dim ors As ADODB.Recordset = G_objService.DB_ExecSelectSQL("Select * from MTEmployee Where EmployeeNo='" + Replace(strUserNo, "'", "''") + "'", False)
        If Not ors.EOF Then
            CvtToUserName = G_objService.SB_MyTrim(ors.Fields("EmployeeNameC").Value)
        Else
            CvtToUserName = strUserNo
        End If
    End Function
End Class
