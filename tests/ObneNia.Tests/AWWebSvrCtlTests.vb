' SysPageBase and the controls, driven through SysFlowNoRec (its form and its list, FormIndex 9001).
Public Class AWWebSvrCtlTests
    ''' <summary>
    ''' Deletes every row the two tests insert (flow numbers 99101–99104, group 99101, its form
    ''' right and employee t99101), so each test starts clean whatever an earlier or failed run left
    ''' behind.
    ''' </summary>
    Private Shared Sub Clean()
        PageDriver.Scalar("delete from SysFlowNo where FlowNoIndex between 99101 and 99104; delete from SysPreviligeForm where PreviligeID=99101; delete from MTEmployee where EmployeeNo='t99101'; delete from SysPrevilige where PreviligeID=99101")
    End Sub

    ' A page asked for without a login goes to Login.aspx?ReturnUrl=..., and back there after it.
    Private Shared Function LoginTo(ByVal path As String, Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As PageDriver
        Dim d As New PageDriver()
        d.Open(path)
        Assert.Contains("Login.aspx?ReturnUrl=", d.Url)
        ' The login button posts the credentials, and the site sends the driver back to the page
        ' it first asked for, which the next line checks.
        d.Post("btnLogin", New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPassword", password}})
        Assert.EndsWith("/" & path, d.Url)
        Return d
    End Function

    <Fact>
    Public Sub NewRecordStaysKeyedAndLockedKeyIgnoresPost()
        Clean()
        Dim d = LoginTo("SysFlowNoRec.aspx")
        ' The first save of a new record with key 99101; after it the page must carry that key in
        ' its form action and its row link.
        d.Post("BtnSave", New Dictionary(Of String, String) From {{"nmFlowNoIndex", "99101"}, {"txtDescription", "x"}})
        Assert.Contains("SysFlowNoRec.aspx?MainKey=99101", d.Html)       ' the form's action and the list's row link
        ' The second post asks for key 99102, but the record is already keyed as 99101, so the key
        ' field must be ignored: the description goes to 99101 and no row 99102 appears.
        d.Post("BtnSave", New Dictionary(Of String, String) From {{"nmFlowNoIndex", "99102"}, {"txtDescription", "y"}})
        Assert.Equal("y", PageDriver.Scalar("select Description from SysFlowNo where FlowNoIndex=99101"))
        Assert.Null(PageDriver.Scalar("select FlowNoIndex from SysFlowNo where FlowNoIndex=99102"))
        Clean()
    End Sub

    <Fact>
    Public Sub ListShowsOnlyRowsTheRightGroupMaySee()
        Clean()
        ' Group 99101 is not an all-rights group, and its right on form 9001 has AttSQL
        ' FlowNoIndex=99103, so of the two rows inserted only 99103 may be listed for its member
        ' t99101.
        PageDriver.Scalar("insert into SysPrevilige (PreviligeID, PreviligeName, AllPrvFlag) values (99101, 't', 0);" &
                          "insert into MTEmployee (EmployeeNo, Password, PreviligeID) values ('t99101', 'p', 99101);" &
                          "insert into SysPreviligeForm (PreviligeID, PrvFormIdx, PrvValue, AttSQL) values (99101, 9001, 0, 'FlowNoIndex=99103');" &
                          "insert into SysFlowNo (FlowNoIndex, Description) values (99103, 'a'), (99104, 'b')")
        Dim d = LoginTo("SysFlowNoRec.aspx", "t99101", "p")
        Assert.Contains("MainKey=99103", d.Html)
        Assert.DoesNotContain("MainKey=99104", d.Html)
        Clean()
    End Sub
End Class
