''' <summary>
''' Checks the login form and the error log. SignInWith puts an id and password into both the
''' globals and the text boxes, clicks the login button without waiting, and returns the message
''' raised. An empty answer is what the tests expect when sign-in reaches home. Later checks read
''' home's status and timers and the U_Settings row the sign-in writes.
''' </summary>
Public Class SignInTests

    Private Function NewLoginForm() As frmLogin
        Start()
        Dim login As frmLogin = Run(Function() New frmLogin)
        Run(Sub() login.Show())
        Return login
    End Function

    Private Function SignInWith(ByVal login As frmLogin, ByVal id As String, ByVal password As String) As String
        Run(Sub()
                gUserName = id
                gPassword = password
                login.txtLoginId.Text = id
                login.txtPassword.Text = password
            End Sub)
        ' False keeps Click from waiting, so this thread can read any message the login raises
        ' through Answer.
        Click(Run(Function() login.Panel2.Controls("gfButtonLogin")), False)
        Return Answer()
    End Function

    <Fact>
    Public Sub SignInChecksItsFieldsThenShowsHomeAndSavesTheLogin()
        Dim login As frmLogin = NewLoginForm()
        ' The first three cases are refused by their format; the fourth is refused for its
        ' credentials.
        Assert.Equal("Invalid Login Id.", SignInWith(login, "", "secret"))
        Assert.Equal("Invalid Login Id.", SignInWith(login, "al ice", "secret"))
        Assert.Equal("Invalid password.", SignInWith(login, "alice", ""))
        Assert.Equal("Wrong password.", SignInWith(login, "alice", "wrong"))
        Assert.Equal("", SignInWith(login, "carol", "p&ss=1+2%"))
        Run(Sub()
                Assert.Equal("Online", _fHome.lblLoginStatus.Text)
                ' The timer is stopped and home hidden, so the second sign-in must show home and
                ' restart the timer itself, at a 2000 ms interval.
                _fHome.ConnectionTimer.Enabled = False
                _fHome.Hide()
            End Sub)

        Run(Sub() login.chkAutoLogin.Checked = True)
        Assert.Equal("", SignInWith(login, "alice", "secret"))
        Run(Sub()
                Assert.True(_fHome.Visible)
                Assert.True(_fHome.ConnectionTimer.Enabled)
                Assert.Equal(2000, _fHome.ConnectionTimer.Interval)
                Assert.Equal("Online", _fHome.lblLoginStatus.Text)
            End Sub)
        ' With auto login ticked, the saved row holds the login and a nonzero AutoLogin, while
        ' AutoStart stays 0.
        Dim saved As DataRow = Rows("Select * From U_Settings")(0)
        Assert.Equal("alice", saved("UserName"))
        Assert.Equal("secret", saved("Password"))
        Assert.NotEqual(0, CInt(saved("AutoLogin")))
        Assert.Equal(0, CInt(saved("AutoStart")))
        Run(Sub() login.Hide())
    End Sub

    <Fact>
    Public Sub ReplyOtherThanTwoPartsIsAProblem()
        Dim login As frmLogin = NewLoginForm()
        ' With the client pointed at loopback port 1 the check fails, and that failure must give
        ' this message instead of a sign-in.
        Run(Sub() SetServer("http://127.0.0.1:1"))
        Try
            Assert.Equal("Problem checking login details.", SignInWith(login, "alice", "secret"))
        Finally
            Run(Sub() SetServer("http://127.0.0.1:" & ApiPort))
            Run(Sub() login.Hide())
        End Try
    End Sub

    ''' <summary>
    ''' FirstForm picks the start form from gAutoLogin. When it is true it returns home, already
    ''' online with its version timer running; when false, it returns the login form.
    ''' </summary>
    <Fact>
    Public Sub AutoSignInShowsHomeAndRegisters()
        Start()
        Run(Sub()
                gAutoLogin = True
                gUserName = "alice"
                gPassword = "secret"
            End Sub)
        Dim home As Form = Run(Function() FirstForm())
        Run(Sub() home.Show())
        Run(Sub()
                Assert.Same(_fHome, home)
                Assert.Equal("Online", _fHome.lblLoginStatus.Text)
                Assert.True(_fHome.VersionInfoTimer.Enabled)
            End Sub)
        Run(Sub() gAutoLogin = False)
        Assert.IsType(Of frmLogin)(Run(Function() FirstForm()))
    End Sub

    <Fact>
    Public Sub ErrorLogWritesItsFilesInTheProgramsFolder()
        Start()
        Dim log As String = Path.Combine(AppDir, "ErrorLog.txt")
        Dim info As String = Path.Combine(AppDir, "Information.txt")
        ' Information.txt is deleted first so its check sees only this run's text. ErrorLog.txt is
        ' appended to, so only containment is checked.
        File.Delete(info)
        ErrorLog.Append("test message", "test trace")
        ErrorLog.WriteText("test type", "test text")
        Assert.Contains("MESSAGE:" & vbLf & "test message", File.ReadAllText(log))
        Assert.Contains("INFO TEXT:" & vbLf & "test text", File.ReadAllText(info))
    End Sub

End Class
