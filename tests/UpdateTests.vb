Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Tests version checking and updating against a throwaway ApiServer on a free port, built with the
''' two version strings each test passes. The update form opens from settings option 6 or from
''' home's VersionInfoTimer. VersionRequired decides whether the form offers an optional update, a
''' mandatory one that can be declined only by quitting, or just a status line. Ended must be true
''' after a mandatory refusal or a finished download.
''' </summary>
Public Class UpdateTests

    Private Const NewVersion As String = "A new version ( 1.0.9.0 ) of Mobile Dialer is available."
    Private Const QuitQuestion As String = "This will close GalnoRo dialer." & vbCrLf & "Are you sure?"

    ''' <summary>
    ''' Binding to port 0 lets the system pick a free loopback port. The probe is stopped at once so
    ''' that ApiServer can bind the same port. Finally stops that server, calls Start again and
    ''' points back at ApiPort, even when body throws.
    ''' </summary>
    Private Shared Sub WithServer(ByVal min As String, ByVal rec As String, ByVal body As Action)
        SignIn()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim api As New WebApi.ApiServer(port, min, rec)
        api.Start()
        Try
            Run(Sub() SetServer("http://127.0.0.1:" & port))
            body()
        Finally
            api.Stop()
            Start()
            Run(Sub() SetServer("http://127.0.0.1:" & ApiPort))
        End Try
    End Sub

    Private Shared Function OpenFromSettings() As frmUpdate
        Click(Run(Function() _fHome.picSettings))
        ' Clearing _fSoftwareUpdate lets Opened tell a new update form from an old one. The tap is
        ' not waited on, since Opened polls for the form.
        Run(Sub() _fSoftwareUpdate = Nothing)
        Tap(Run(Function() _fSettings.ListBoxOptions), 6, wait:=False)
        Return Opened()
    End Function

    Private Shared Function Opened() As frmUpdate
        Assert.True(WaitFor(Function() _fSoftwareUpdate IsNot Nothing AndAlso _fSoftwareUpdate.Visible))
        Return Run(Function() _fSoftwareUpdate)
    End Function

    ''' <summary>
    ''' An optional update hides settings while the form is up; "Upgrade later" closes the form and
    ''' shows settings again.
    ''' </summary>
    <Fact>
    Public Sub CheckFromSettingsOffersAnOptionalUpdateThatCanWait()
        WithServer("1.0.0.0", "1.0.9.0",
                   Sub()
                       Dim f As frmUpdate = OpenFromSettings()
                       Run(Sub()
                               Assert.Equal(NewVersion, f.lblInfo.Text)
                               Assert.True(f.gfbUpdate.Visible AndAlso f.lblRec.Visible AndAlso Not f.lblMan.Visible)
                               Assert.Equal("Upgrade later", f.gfbOption.Text)
                               Assert.False(_fSettings.Visible)
                           End Sub)
                       Click(f.gfbOption)
                       Assert.True(WaitFor(Function() Not f.Visible AndAlso _fSettings.Visible))
                   End Sub)
    End Sub

    <Fact>
    Public Sub CheckTellsWhenUpToDateOrWhenTheCheckFailed()
        ' The cases are the live server running the current version and an unreachable address.
        ' Both show only a status line, with neither button.
        For Each c As String() In {({"http://127.0.0.1:" & ApiPort, "You are running latest version of Mobile Dialer(1.0.8.8)."}), ({"http://127.0.0.1:1", "Error retrieving version info."})}
            SignIn()
            Run(Sub() SetServer(c(0)))
            Try
                Dim f As frmUpdate = OpenFromSettings()
                Assert.True(Run(Function() f.lblInfo.Text = c(1) AndAlso Not f.gfbUpdate.Visible AndAlso Not f.gfbOption.Visible))
                CloseForm(f)
                Assert.True(WaitFor(Function() Not f.Visible AndAlso _fSettings.Visible))
            Finally
                Run(Sub() SetServer("http://127.0.0.1:" & ApiPort))
            End Try
        Next
    End Sub

    <Fact>
    Public Sub VersionComparisonIsNumericAndMinimumComesFirst()
        For Each c As Object() In {({"1.0.0.0", "1.0.8.8", VersionComparison.Same}), ({"1.0.0.0", "1.0.8.7", VersionComparison.Same}),
                                   ({"1.0.0.0", "1.0.10.0", VersionComparison.Optional}), ({"1.0.8.8", "1.0.9.0", VersionComparison.Optional}),
                                   ({"1.0.8.9", "1.0.9.0", VersionComparison.Mandatory}), ({"1.0.8.10", "1.0.8.10", VersionComparison.Mandatory}),
                                   ({"", "", VersionComparison.Error})}
            WithServer(CStr(c(0)), CStr(c(1)),
                       Sub() Assert.Equal(CType(c(2), VersionComparison), Run(Function()
                                                                                    ' GetVersionInfo sets VersionRequired, which is read
                                                                                    ' in the same UI-thread call.
                                                                                    GetVersionInfo()
                                                                                    Return VersionRequired
                                                                                End Function)))
        Next
    End Sub

    ''' <summary>
    ''' Closing asks the quit question. No keeps the form open, and Yes after the decline button
    ''' ends the program. The second round shows that a failed mandatory download ends it too.
    ''' </summary>
    <Fact>
    Public Sub MandatoryUpdateCanOnlyBeDeclinedByQuitting()
        WithServer("1.0.9.0", "1.0.9.0",
                   Sub()
                       Dim f As frmUpdate = OpenFromSettings()
                       Run(Sub()
                               Assert.Equal(NewVersion, f.lblInfo.Text)
                               Assert.True(f.gfbUpdate.Visible AndAlso f.lblMan.Visible)
                               Assert.Equal("Don't upgrade", f.gfbOption.Text)
                           End Sub)
                       CloseForm(f, wait:=False)
                       Assert.Equal(QuitQuestion, Answer(DialogResult.No))
                       Assert.True(Run(Function() f.Visible))
                       Click(f.gfbOption, wait:=False)
                       Assert.Equal(QuitQuestion, Answer(DialogResult.Yes))
                       Assert.True(Ended())
                   End Sub)
        ' A mandatory update whose download fails quits too.
        WithServer("1.0.9.0", "1.0.9.0",
                   Sub()
                       Dim f As frmUpdate = OpenFromSettings()
                       ' Replacing ".cab" gives a download address the server does not serve, so
                       ' the download fails.
                       Run(Sub() UpdateUrl = UpdateUrl.Replace(".cab", ".gone"))
                       Click(f.gfbUpdate)
                       Assert.Equal("Error Downloading File", Answer())
                       Assert.True(Ended())
                   End Sub)
    End Sub

    <Fact>
    Public Sub UpdateDownloadsTheFileHandsItToTheShellAndCloses()
        Dim cab As String = Path.Combine(AppDir, "GalnoRo_1.0.9.0.cab")
        Dim marker As String = Path.Combine(AppDir, "update")
        ' Both files are deleted first, so the size and existence checks reflect this run only.
        File.Delete(cab)
        File.Delete(marker)
        WithServer("1.0.0.0", "1.0.9.0",
                   Sub()
                       Dim f As frmUpdate = OpenFromSettings()
                       ' The connection drops part way through the file.
                       Dim dropping As New TcpListener(IPAddress.Loopback, 0)
                       ' Accepts one connection, reads the request, and sends a header promising
                       ' 100000 bytes, then only 1000 zero bytes before closing. The short
                       ' transfer must count as a failed download.
                       dropping.Start()
                       dropping.BeginAcceptTcpClient(Sub(r)
                                                         Using c As TcpClient = dropping.EndAcceptTcpClient(r)
                                                             Dim s As NetworkStream = c.GetStream()
                                                             s.Read(New Byte(4095) {}, 0, 4096)
                                                             Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 100000" & vbCrLf & vbCrLf)
                                                             s.Write(head, 0, head.Length)
                                                             s.Write(New Byte(999) {}, 0, 1000)
                                                         End Using
                                                     End Sub, Nothing)
                       Run(Sub() UpdateUrl = "http://127.0.0.1:" & CType(dropping.LocalEndpoint, IPEndPoint).Port & "/download/GalnoRo_1.0.9.0.cab")
                       Click(f.gfbUpdate)
                       Assert.Equal("Error Downloading File", Answer())
                       Assert.True(WaitFor(Function() Not f.Visible AndAlso _fSettings.Visible))
                       dropping.Stop()
                       f = OpenFromSettings()
                       Click(f.gfbUpdate)
                       Assert.True(Ended())
                       ' The full file is 256 KiB, which is 262144 bytes, and the progress bar
                       ' ends with both Maximum and Value at that count.
                       Assert.Equal(256 * 1024, CInt(New FileInfo(cab).Length))
                       Assert.Equal({256 * 1024, 256 * 1024}, {f.pbProgress.Maximum, f.pbProgress.Value})
                       ' A finished download must also leave a file named "update" in the program
                       ' folder.
                       Assert.True(File.Exists(marker))
                   End Sub)
    End Sub

    ''' <summary>
    ''' With isOnlyUpdateForm set, the timer path opens the update form without settings. Declining
    ''' resets gVersionInfo to 0. Later ticks against the regular server open nothing and leave
    ''' gVersionRequired at Same.
    ''' </summary>
    <Fact>
    Public Sub AfterSignInTheTimerOpensTheFormForAnUpdateOnly()
        SignIn()
        ' settingsLoaded keeps the flag's starting value so that Finally can put it back.
        Dim settingsLoaded As Boolean = Run(Function() Not isOnlyUpdateForm)
        Run(Sub()
                _fHome.VersionInfoTimer.Enabled = False
                isOnlyUpdateForm = True
                If _fSettings IsNot Nothing Then _fSettings.Hide()
                _fSoftwareUpdate = Nothing
            End Sub)
        Try
            ' The RegTimer tick runs while the throwaway server offers a newer version, and the
            ' VersionInfoTimer tick comes after WithServer has ended.
            WithServer("1.0.0.0", "1.0.9.0", Sub() Tick(Run(Function() _fHome.RegTimer)))
            Tick(Run(Function() _fHome.VersionInfoTimer), wait:=False)
            Dim f As frmUpdate = Opened()
            Assert.Equal(NewVersion, Run(Function() f.lblInfo.Text))
            Click(f.gfbOption)
            Assert.True(WaitFor(Function() Not f.Visible AndAlso gVersionInfo = 0 AndAlso (_fSettings Is Nothing OrElse Not _fSettings.Visible)))
            Run(Sub() _fSoftwareUpdate = Nothing)
            Tick(Run(Function() _fHome.RegTimer))
            Tick(Run(Function() _fHome.VersionInfoTimer), wait:=False)
            Assert.True(WaitFor(Function() gVersionInfo = 0))
            Assert.True(Run(Function() _fSoftwareUpdate Is Nothing AndAlso gVersionRequired = VersionComparison.Same))
        Finally
            Run(Sub() isOnlyUpdateForm = Not settingsLoaded)
        End Try
    End Sub

End Class
