''' <summary>
''' Drives the sign-in, home and call forms from start to finish to check each way of placing a
''' call: over SIP, by callback through the web API, on the native phone, through the Always ask
''' prompt and from the services list. Most tests start with CallFromHome, which calls SignIn, sets
''' gCallIntercept and taps the first home option. They then poll form state with WaitFor and finish
''' with EndTheCall, so the home form is showing again for the next test. What reached the SIP layer
''' or the phone is checked in the text Printed returns, and what the app stored is checked in
''' U_Calls rows. Globals a test changes, such as the password and the phone number, are put back in
''' Finally blocks.
''' </summary>
Public Class CallTests

    ''' <summary>Calls a number from the home form's option list with the given call type.</summary>
    Private Sub CallFromHome(ByVal number As String, ByVal intercept As String, Optional ByVal wait As Boolean = True)
        SignIn()
        Run(Sub()
                gCallIntercept = intercept
                _fHome.Show()
                _fHome.txtDestinationNo.Text = number
            End Sub)
        ' Index 0 of the home option list starts a call of the type just put in gCallIntercept;
        ' callers that next read Answer pass wait as False.
        Tap(Run(Function() _fHome.ListBoxCallOption), 0, wait)
    End Sub

    Private Sub EndTheCall()
        ' Waits first for the Call ended status, then, with the longer 6000 limit, for the home
        ' form, which leaves the app where CallFromHome expects it.
        Click(Run(Function() _fCall.gfbCallEnd))
        Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Call ended"))
        Assert.True(WaitFor(Function() _fHome.Visible, 6000))
    End Sub

    <Fact>
    Public Sub VoipCallConnectsHoldsSendsDigitsAndEnds()
        CallFromHome("15550100301", "Use " & BrandName)
        Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Connected"))
        ' Once connected, the home form is hidden, the call form shows the after-call banner and
        ' the duration timer runs.
        Run(Sub()
                Assert.False(_fHome.Visible)
                Assert.Same(AfterCallBanner.Image, _fCall.picadver.Image)
                Assert.True(_fCall.TimerCallDuration.Enabled)
            End Sub)
        ' The hold button is clicked twice, and its text reads Resume call while the call is held;
        ' the key press and the speaker toggle follow, and all four actions must appear in the
        ' printed SIP report.
        Dim report As String = Printed(Sub()
                                           Click(Run(Function() _fCall.gfbHold))
                                           Run(Sub() Assert.Equal("Resume call", _fCall.gfbHold.Text))
                                           Click(Run(Function() _fCall.gfbHold))
                                           Run(Sub()
                                                   Assert.Equal("Connected", _fCall.lblCallStatus.Text)
                                                   _fCall.Focus()
                                               End Sub)
                                           ' Raise goes through OnKeyPress, so the 5 reaches the
                                           ' form's key handling as a typed key would and is
                                           ' expected back as DTMF 5.
                                           Run(Sub() Raise(_fCall, New KeyPressEventArgs("5"c)))
                                           Click(Run(Function() _fCall.chkSpeaker))
                                       End Sub)
        Assert.Contains("[sip] hold 15550100301", report)
        Assert.Contains("[sip] resume 15550100301", report)
        Assert.Contains("[sip] DTMF 5", report)
        Assert.Contains("[sip] speaker", report)
        EndTheCall()
        ' The newest OUT row by Id is this call; a duration matching 00:0x means it was stored as
        ' minutes and seconds and lasted under ten seconds.
        Dim recorded As DataRow = Rows("Select * From U_Calls Where CallType = 'OUT' Order By Id Desc")(0)
        Assert.Equal("15550100301", recorded("CalledNumber"))
        Assert.Matches("^00:0[0-9]$", CStr(recorded("Duration")))
        Assert.Contains("15550100301", Run(Function() _fHome.txtDestinationNo.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList))
    End Sub

    Private Sub Raise(ByVal f As Form, ByVal e As KeyPressEventArgs)
        ' OnKeyPress is protected, so it is looked up with NonPublic instance binding and invoked
        ' with the event arguments.
        f.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {e})
    End Sub

    <Fact>
    Public Sub CallbackPostsTheRequestAndEndsOnEndCall()
        CallFromHome("+15550100302", "Use callback")
        Assert.True(WaitFor(Function() _fCall.gfbCallEnd.Visible))
        ' The web API adds a callback's destination, kept as sent with its plus sign, to the
        ' account's history and lists entries newest first as number|details, so nocdr=1 returns
        ' only this request.
        Dim history As String = Run(Function() GetWebData(URLCallHistory & "?account=alice&nocdr=1"))
        Assert.Contains("+15550100302|", history)
        EndTheCall()

        ' With a wrong password the web API answers ERR=1002 with Wrong password., which the app
        ' shows on a new line after Callback request failed.; the call form then ends without the
        ' end button.
        Run(Sub() gPassword = "changed")
        Try
            CallFromHome("15550100302", "Use callback", False)
            Assert.Equal("Callback request failed." & vbCrLf & "Wrong password.", Answer())
            Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Call ended"))
            Assert.True(WaitFor(Function() _fHome.Visible, 6000))
        Finally
            ' Restores the password the web API holds for the account, so later sign-ins and
            ' callbacks still succeed.
            Run(Sub() gPassword = "secret")
        End Try
    End Sub

    <Fact>
    Public Sub CallbackWithoutAPhoneNumberIsRefused()
        SignIn()
        ' The stored phone number is saved here and put back in Finally; with it empty, the
        ' callback is refused with Cannot do a callback call.
        Dim number As String = Run(Function() gHPNo)
        Run(Sub() gHPNo = "")
        Try
            CallFromHome("15550100303", "Use callback", False)
            Assert.Contains("Cannot do a callback call.", Answer())
            Assert.True(WaitFor(Function() _fHome.Visible))
        Finally
            Run(Sub() gHPNo = number)
        End Try
    End Sub

    <Fact>
    Public Sub NativeCallGoesToThePhone()
        ' The native path hands the number as typed to Phone.MakeCall and sets IsInitiatedGSMCall;
        ' the call form is then closed directly rather than through EndTheCall.
        Dim report As String = Printed(Sub() CallFromHome("15550100304", "Use native phone"), "Phone.MakeCall")
        Assert.Contains("Phone.MakeCall: 15550100304", report)
        Assert.True(Run(Function() IsInitiatedGSMCall))
        CloseForm(Run(Function() _fCall))
        Assert.True(WaitFor(Function() _fHome.Visible))
    End Sub

    <Fact>
    Public Sub AlwaysAskOffersTheThreeCallTypesAndEachStartsItsCall()
        ' Each choice indexes the prompt list asserted below: 0 is the native phone, 1 is callback
        ' and 2 is the branded SIP call. Each branch checks its own outcome and leaves the home
        ' form showing for the next round.
        For Each choice As Integer In {0, 1, 2}
            CallFromHome("15550100305", "Always ask")
            Run(Sub()
                    Assert.True(_fCall.pnlCallOption.Visible)
                    Assert.Equal({"Use native phone", "Use callback", "Use " & BrandName}, Enumerable.Range(0, 3).Select(Function(i) _fCall.ListBoxCallType.Items(i).Text))
                End Sub)
            Dim report As String = Printed(Sub() Tap(Run(Function() _fCall.ListBoxCallType), choice), "Phone.MakeCall")
            Select Case choice
                Case 0
                    Assert.Contains("Phone.MakeCall: 15550100305", report)
                    CloseForm(Run(Function() _fCall))
                Case 1
                    Assert.True(Run(Function() CallBy_Callback), "callback flag")
                    Assert.True(Run(Function() _fCall.gfbCallEnd.Visible), "end visible")
                    EndTheCall()
                Case 2
                    Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Connected"), "connected")
                    EndTheCall()
            End Select
        Next
    End Sub

    <Fact>
    Public Sub CallTimerShowsMinutesAndSecondsThenHours()
        SignIn()
        Run(Sub()
                ' The timer is ticked by hand against a connect time set in the past: 65 seconds
                ' ago shows 01:05, and 3723 seconds ago (3600 + 120 + 3) shows 01:02:03, so an
                ' hours part appears at 3723 seconds but not at 65.
                If _fCall Is Nothing Then _fCall = New frmCall
                IsOutGoingCall = True
                gCallConnectTime = Now.AddSeconds(-65)
            End Sub)
        Tick(Run(Function() _fCall.TimerCallDuration))
        Assert.Equal("01:05", Run(Function() _fCall.lblCallTimer.Text))
        Run(Sub() gCallConnectTime = Now.AddSeconds(-3723))
        Tick(Run(Function() _fCall.TimerCallDuration))
        Assert.Equal("01:02:03", Run(Function() _fCall.lblCallTimer.Text))
        Run(Sub()
                ' Clears the outgoing flag and stops the timer set running above, so later tests
                ' start without them.
                IsOutGoingCall = False
                _fCall.TimerCallDuration.Enabled = False
            End Sub)
    End Sub

    <Fact>
    Public Sub ServicesDialTheirNumbersOnlyWhenRegistered()
        SignIn()
        Click(Run(Function() _fHome.picServices))
        Run(Sub()
                gCallIntercept = "Use " & BrandName
                IsUserRegistered = False
                _fHome.sNumberToCall = ""
            End Sub)
        ' While unregistered, tapping a service dials nothing and sNumberToCall stays empty.
        Tap(Run(Function() _fServices.ListBoxServicesOptions), 0)
        Run(Sub()
                Assert.Equal("", _fHome.sNumberToCall)
                IsUserRegistered = True
            End Sub)
        ' Once registered, option 1 dials 2101, shown as Music, and hides the services form;
        ' further down, option 0 dials 2102.
        Tap(Run(Function() _fServices.ListBoxServicesOptions), 1)
        Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Connected"))
        Run(Sub()
                Assert.Equal("2101", _fHome.sNumberToCall)
                Assert.Equal("Music", _fCall.lblCalledParty.Text)
                Assert.False(_fServices.Visible)
            End Sub)
        EndTheCall()
        Click(Run(Function() _fHome.picServices))
        Tap(Run(Function() _fServices.ListBoxServicesOptions), 0)
        Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Connected"))
        Assert.Equal("2102", Run(Function() _fHome.sNumberToCall))
        EndTheCall()
    End Sub

End Class
