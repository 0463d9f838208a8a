''' <summary>
''' Tests the home form through the harness in Ui. Each test first calls SignIn, so every test runs
''' on the one shared UI thread and sees whatever forms, globals and database rows earlier tests
''' left behind; that is why several tests put state back before they end. Forms are only touched
''' inside Run. A tap that opens a message box is posted with wait False and then answered with
''' Answer, because Run would block on the modal loop. The quit test ends the message loop, and the
''' next Start brings it up again.
''' </summary>
Public Class HomeTests

    <Fact>
    Public Sub RegistrationShowsTheAccountAndRegTimerRegistersOnce()
        SignIn()
        Run(Sub()
                Assert.Equal("Online", _fHome.lblLoginStatus.Text)
                Assert.Equal("alice", _fHome.lblUserName.Text)
                Assert.True(IsNumeric(_fHome.lblBalance.Text))
                Assert.Equal("+15550100200", gHPNo)
                ' Showing the status label and enabling the timer sets up the state that one tick
                ' must clear: the asserts below expect the timer to switch itself off and hide the
                ' label.
                _fHome.lblRegStatus.Visible = True
                _fHome.RegTimer.Enabled = True
            End Sub)
        Tick(Run(Function() _fHome.RegTimer))
        Run(Sub()
                Assert.False(_fHome.RegTimer.Enabled)
                Assert.False(_fHome.lblRegStatus.Visible)
                ' While IsRegistering is set, Register must leave the status label alone. The flag
                ' is cleared again right after, so later tests can register.
                IsRegistering = True
                _fHome.lblRegStatus.Text = "busy"
                Register()
                IsRegistering = False
                Assert.Equal("busy", _fHome.lblRegStatus.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub LosingTheServiceShowsNoConnectivityAndRegistersAgainOnceBack()
        SignIn()
        ' Loopback port 1 makes the program's requests to the service fail, which the No
        ' Connectivity asserts depend on.
        Run(Sub() SetServer("http://127.0.0.1:1"))
        Tick(Run(Function() _fHome.ConnectionTimer))
        Run(Sub()
                Assert.Equal("No Connectivity", _fHome.lblLoginStatus.Text)
                Assert.False(IsUserRegistered)
                Assert.False(_fHome.pnlDestination.Visible)
                SetServer("http://127.0.0.1:" & ApiPort)
            End Sub)
        Tick(Run(Function() _fHome.ConnectionTimer))
        Run(Sub()
                Assert.True(IsUserRegistered)
                Assert.Equal("Online", _fHome.lblLoginStatus.Text)
                Assert.True(_fHome.pnlDestination.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub TypingANumberShowsTheOptionsAndSaveAndSendCheckIt()
        SignIn()
        Run(Sub()
                ' Setting Text inside Run raises the text-changed handling at once, so the options
                ' list can be checked on the very next line.
                _fHome.txtDestinationNo.Text = "15550100301"
                Assert.True(_fHome.ListBoxCallOption.Visible)
                Assert.Equal(3, _fHome.ListBoxCallOption.Items.Count)
                ' Drawing into a bitmap runs the list's owner-draw code; the image itself is never
                ' checked, only that drawing does not throw.
                Dim shot As New Bitmap(240, 90)
                _fHome.ListBoxCallOption.DrawToBitmap(shot, New Rectangle(0, 0, 240, 90))
                _fHome.txtDestinationNo.Text = ""
                Assert.False(_fHome.ListBoxCallOption.Visible)
                Assert.False(_fHome.pnlCall.Visible)
            End Sub)
        ' Option rows 1 and 2 both check the typed number, so each gets the empty-number case and
        ' the malformed-number case.
        For Each [option] As Integer In {1, 2}
            Run(Sub() _fHome.txtDestinationNo.Text = "")
            Tap(Run(Function() _fHome.ListBoxCallOption), [option], False)
            Assert.Equal("You must enter a number.", Answer())
            ' The hyphen makes CheckNumber reject this number, as the next test shows for any
            ' non-digit.
            Run(Sub() _fHome.txtDestinationNo.Text = "555-0100")
            Tap(Run(Function() _fHome.ListBoxCallOption), [option], False)
            Assert.Equal("Not a proper number.", Answer())
        Next
    End Sub

    <Fact>
    Public Sub CheckNumberTakesDigitsWithALeadingPlusOnly()
        SignIn()
        Run(Sub()
                ' A plus is accepted only as the first character. A plus further in, a space or a
                ' letter each makes the check fail.
                Assert.True(_fHome.CheckNumber("+4412"))
                Assert.True(_fHome.CheckNumber("0123456789"))
                Assert.False(_fHome.CheckNumber("44+12"))
                Assert.False(_fHome.CheckNumber("12 3"))
                Assert.False(_fHome.CheckNumber("12a"))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheBannerShowsCentredAndItsClickOpensTheBrowser()
        SignIn()
        Run(Sub() Assert.True(gAdInfo > 0))
        Tick(Run(Function() _fHome.AdInfoTimer))
        Run(Sub()
                Assert.Same(InitialBanner.Image, _fHome.picadver.Image)
                Assert.Equal(InitialBanner.ImageWidth, _fHome.picadver.Width)
                ' The banner is centred by integer division: a client width of 240 and a picture
                ' width of 200 give Left = (240 - 200) \ 2 = 20.
                Assert.Equal((_fHome.Panel2.ClientRectangle.Width - _fHome.picadver.Width) \ 2, _fHome.picadver.Left)
                Assert.True(_fHome.picServices.Enabled)
                Assert.False(_fHome.AdInfoTimer.Enabled)
            End Sub)
        Assert.Equal(Run(Function() InitialBanner.ImageClick), Browsed(Sub() Click(Run(Function() _fHome.picadver))))
    End Sub

    <Fact>
    Public Sub ATapOnTheTextOfAHomeRowDoesWhatTheRowDoes()
        SignIn()
        Click(Run(Function() _fHome.lblCallForward))
        Assert.True(Run(Function() _fSettings.Visible AndAlso _fSettings.pnlCallForward.Visible))
        CloseForm(Run(Function() _fSettings))
        CloseForm(Run(Function() _fSettings))
        Click(Run(Function() _fHome.lblCallLogText))
        Assert.True(Run(Function() _fCallLog.Visible))
        CloseForm(Run(Function() _fCallLog))
        Click(Run(Function() _fHome.lblSendSMS))
        Assert.True(Run(Function() _fSMS.Visible))
        CloseForm(Run(Function() _fSMS))
        ' The login form is hidden and the status is faked as No Connectivity, so that a tap on
        ' the user name is expected to show the login form.
        Run(Sub()
                _fLogin.Hide()
                _fHome.lblLoginStatus.Text = "No Connectivity"
            End Sub)
        Click(Run(Function() _fHome.lblUserName))
        ' The Online status is restored so that tests running after this one see a signed-in home
        ' form.
        Run(Sub()
                Assert.True(_fLogin.Visible)
                _fLogin.Hide()
                _fHome.lblLoginStatus.Text = "Online"
            End Sub)
    End Sub

    ''' <summary>
    ''' Only a window manager tells which form is in front (Form.ActiveForm), so the start's own
    ''' runs on the test display while the tab icons move between Home, Contacts and Services.
    ''' Forms left open by other tests are hidden first, so that Home alone is open, and Contacts
    ''' and Services open anew: Mono reports no form as active once Close was called on it, even
    ''' when its Closing handler cancelled (as theirs always do).
    ''' </summary>
    <Fact>
    Public Sub TabIconsBringTheirFormToTheFrontWhenItIsOpenBehind()
        SignIn()
        Run(Sub()
                ' The list is copied before the loop, so OpenForms is not being enumerated while
                ' forms are hidden.
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(open) open IsNot _fHome).ToArray()
                    f.Hide()
                Next
                _fContacts = Nothing
                _fServices = Nothing
            End Sub)
        ' With the title bar turned off, the window manager's frames do not change the forms'
        ' layout.
        Dim manager As Process = Process.Start("matchbox-window-manager", "-use_titlebar no")
        Try
            Assert.True(WaitFor(Function() Form.ActiveForm Is _fHome), "the window manager runs")
            ' Icons and targets are passed as functions, not controls, because _fContacts and
            ' _fServices are still Nothing until an earlier tap creates them.
            Dim tapBrings As Action(Of Func(Of Control), Func(Of Form)) =
                Sub(icon, target)
                    Click(Run(icon))
                    ' If the wrong form comes to the front, the failure message names the expected
                    ' form by its caption.
                    Assert.True(WaitFor(Function() Form.ActiveForm Is target()), Run(Function() target().Text))
                End Sub
            ' The eight taps cover all six directions among the three forms, and they also bring
            ' forms that are already open behind.
            tapBrings(Function() _fHome.picBuddies, Function() _fContacts)
            tapBrings(Function() _fContacts.picServices, Function() _fServices)
            tapBrings(Function() _fServices.picHome, Function() _fHome)
            tapBrings(Function() _fHome.picBuddies, Function() _fContacts)
            tapBrings(Function() _fContacts.picHome, Function() _fHome)
            tapBrings(Function() _fHome.picServices, Function() _fServices)
            tapBrings(Function() _fServices.picBuddies, Function() _fContacts)
            tapBrings(Function() _fContacts.picServices, Function() _fServices)
        Finally
            ' Killing the manager in Finally, and waiting for it to exit, stops it from outliving
            ' a failed test.
            manager.Kill()
            manager.WaitForExit()
            CloseForm(Run(Function() _fServices))
            CloseForm(Run(Function() _fContacts))
        End Try
    End Sub

    <Fact>
    Public Sub MissedCallLabelIsEmptySingularOrPlural()
        SignIn()
        ' The helper sets the missed-call count, rebuilds the home view and returns the label
        ' text, all in one UI-thread call.
        Dim label As Func(Of Integer, String) = Function(count) Run(Function()
                                                                        NoOfMissedCalls = count
                                                                        _fHome.InitialHomeView()
                                                                        Return _fHome.lblCallLog.Text
                                                                    End Function)
        Assert.Equal("", label(0))
        Assert.Equal("1 missed call", label(1))
        Assert.Equal("3 missed calls", label(3))
        ' The count is reset from the database so later tests see the real number of missed calls.
        label(Run(Function() CountMissedCall()))
    End Sub

    <Fact>
    Public Sub QuitAsksAndNoKeepsTheDialerWhileYesEndsIt()
        SignIn()
        ' The close is posted without waiting because it asks for confirmation in a modal message
        ' box.
        CloseForm(Run(Function() _fHome), False)
        Assert.Contains("Are you sure?", Answer(DialogResult.No))
        Assert.True(Run(Function() _fHome.Visible), "kept")
        CloseForm(Run(Function() _fHome), False)
        ' Answering Yes ends the program's message loop; Ended then joins the UI thread. The next
        ' Start sees that thread dead and starts it again.
        Answer(DialogResult.Yes)
        Assert.True(Ended(), "ended")
        Assert.False(IsUserRegistered)
    End Sub

End Class
