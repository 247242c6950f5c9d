''' <summary>
''' Signs in through the running site: the seeded admin login must reach the board, while a wrong
''' password stays on the login page with its error and the board then sends the session back to
''' login.
''' </summary>
Public Class LoginTests
    <Fact>
    Public Sub SeededLoginReachesBoard()
        Dim d = PageDriver.Login()
        Assert.Contains("/Board.aspx", d.Url, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsErrorAndNoPageBehind()
        Dim d = PageDriver.Login("admin", "wrong-password")
        Assert.Contains("/Login.aspx", d.Url, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("密码错误!", d.Html)
        d.Open("Board.aspx")
        Assert.Contains("/Login.aspx?ReturnUrl=", d.Url, StringComparison.OrdinalIgnoreCase)
    End Sub
End Class
