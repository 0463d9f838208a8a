Imports System.Globalization

''' <summary>
''' Drives the settings form end to end against the local test API server and database. Each test
''' signs in through Settings and opens a page by tapping its index in ListBoxOptions: 0 sign-in, 1
''' call, 2 call forward, 3 call history, 4 fund transfer, 5 recharge, 7 and 8 browser pages, 9
''' about. It fills fields on the UI thread through Run, presses a save button, then checks the
''' message text, the stored rows, the globals and the home labels. Tests that change shared
''' globals, settings rows, the server address or table names put them back in Finally blocks, so
''' later tests start from the default signed-in account and a reachable server.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Signs in first so home exists, opens settings through home's settings picture, and returns
    ''' whatever form _fSettings holds after that click.
    ''' </summary>
    Private Shared Function Settings() As frmSettings
        SignIn()
        Click(Run(Function() _fHome.picSettings))
        Return Run(Function() _fSettings)
    End Function

    ''' <summary>
    ''' Clicks a button whose handler raises a message and returns that message's text. The click is
    ''' posted rather than run, so this thread stays free to read the message with Answer. The done
    ''' flag flips only after the handler returns, so a handler that never returns makes the WaitFor
    ''' assert fail.
    ''' </summary>
    Private Shared Function Press(ByVal button As Control) As String
        Dim done As Boolean = False
        Post(Sub()
                 Click(button)
                 done = True
             End Sub)
        Dim text As String = Answer()
        Assert.True(WaitFor(Function() done))
        Return text
    End Function

    ''' <summary>Presses the button with the login the test set, then puts alice's login back.</summary>
    Private Shared Function PressThenRestoreAlice(ByVal button As Control) As String
        Try
            Return Press(button)
        Finally
            ' The restore sits in Finally, so the default credentials come back even when Press
            ' throws. This keeps later tests on the default account.
            Run(Sub()
                    gUserName = "alice"
                    gPassword = "secret"
                End Sub)
        End Try
    End Function

    ''' <summary>
    ''' Parsed with the invariant culture, so a label such as "12.50" reads as 12.50 whatever the
    ''' machine's decimal separator is. A label that is not a number makes Parse throw and fails the
    ''' test.
    ''' </summary>
    Private Shared Function Balance() As Decimal
        Return Decimal.Parse(Run(Function() _fHome.lblBalance.Text), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs body with the client pointed at loopback port 1, where the tests expect every request
    ''' to fail. The client is pointed back at ApiPort in Finally, even if body throws.
    ''' </summary>
    Private Shared Sub WithDeadServer(ByVal body As Action)
        Run(Sub() SetServer("http://127.0.0.1:1"))
        Try
            body()
        Finally
            Run(Sub() SetServer("http://127.0.0.1:" & ApiPort))
        End Try
    End Sub

    ''' <summary>
    ''' The sign-in page shows the stored login. Saving posts it to the account info endpoint,
    ''' stores AutoStart, and leaves the user registered and back on the option list.
    ''' </summary>
    <Fact>
    Public Sub SignInSettingsShowTheLoginAndSavingStoresItAndRegistersAgain()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 0)
        Run(Sub()
                Assert.True(f.pnlSettingsSignIn.Visible)
                Assert.Equal("alice", f.txtLoginId.Text)
                Assert.Equal("secret", f.txtPassword.Text)
                f.chkAutoStart.Checked = True
            End Sub)
        Try
            ' Printed returns the output written during the click. The expected line shows that id
            ' and pw are sent as the POST body.
            Dim log As String = Printed(Sub() Click(f.gfbSaveSettingsLogin))
            Assert.Contains("POST /secureapi/account/info.php id=alice&pw=secret", log)
            ' AutoStart is compared with 0 rather than 1, so any nonzero stored flag counts as on.
            Assert.NotEqual(0, CInt(Rows("Select AutoStart From U_Settings")(0)(0)))
            Assert.True(Run(Function() IsUserRegistered AndAlso f.pnlSettingOptions.Visible))
        Finally
            Run(Sub()
                    gAutoStartApplication = False
                    SetUserLoginInfo("alice", "secret", 0, 0)
                End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Each refused case must leave the page open and the globals at the default login, giving the
    ''' same messages as the sign-in form.
    ''' </summary>
    <Fact>
    Public Sub SignInSettingsRefuseWhatTheSignInFormRefuses()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 0)
        ' Each row holds id, password and expected message; the cases are a blank id, an id
        ' containing a space, and a blank password.
        For Each c As String() In {({" ", "secret", "Invalid Login Id."}), ({"al ice", "secret", "Invalid Login Id."}), ({"alice", " ", "Invalid password."})}
            Run(Sub()
                    f.txtLoginId.Text = c(0)
                    f.txtPassword.Text = c(1)
                End Sub)
            Assert.Equal(c(2), Press(f.gfbSaveSettingsLogin))
        Next
        Assert.True(Run(Function() f.pnlSettingsSignIn.Visible AndAlso gUserName = "alice" AndAlso gPassword = "secret"))
        CloseForm(f)
        ' Leaving the page must end with the user registered. WaitFor polls for this instead of
        ' checking once.
        Assert.True(WaitFor(Function() IsUserRegistered))
    End Sub

    ''' <summary>
    ''' The call page lists fixed choices for codec, callback, intercept and route. Saving stores
    ''' intercept, route and history size, and the next call follows the saved intercept.
    ''' </summary>
    <Fact>
    Public Sub CallSettingsListTheChoicesAndSavingMakesTheNextCallFollowThem()
        Dim f As frmSettings = Settings()
        ' Snapshot of the three globals that the save changes. They are restored in Finally
        ' together with the U_Settings row.
        Dim saved As Object() = Run(Function() New Object() {gCallIntercept, gRouteSelection, gCallHistorySize})
        ' Combo items are DataRowView rows, so the text the user sees is read from their "Text"
        ' column.
        Dim texts As Func(Of ComboBox, String()) = Function(c) c.Items.Cast(Of DataRowView).Select(Function(r) r("Text").ToString).ToArray
        Tap(f.ListBoxOptions, 1)
        Run(Sub()
                Assert.True(f.pnlSettingsCall.Visible)
                Assert.Equal({"G.711", "GSM", "iLBC", "Speex"}, texts(f.cmbAudioProtocol))
                Assert.Equal({"Internet", "SMS"}, texts(f.cmbCallbackType))
                Assert.Equal({"Always ask", "Use callback", "Use GalnoRo", "Use native phone"}, texts(f.cmbCallIntercept))
                Assert.Equal({"Best quality", "Lowest cost"}, texts(f.cmbRouteSelection))
                Assert.Equal(gCallIntercept, f.cmbCallIntercept.Text)
                Assert.Equal(gRouteSelection, f.cmbRouteSelection.Text)
                ' By the lists above, intercept index 0 is "Always ask" and route index 1 is
                ' "Lowest cost"; these are the values the row must hold after saving.
                f.cmbCallIntercept.SelectedIndex = 0
                f.cmbRouteSelection.SelectedIndex = 1
                f.txtCallHisSize.Text = "5"
            End Sub)
        Try
            Click(f.gfbSaveSettingsCall)
            Dim row As DataRow = Rows("Select * From U_Settings")(0)
            Assert.Equal({"Always ask", "Lowest cost", "5"}, {row("CallIntercept").ToString, row("RouteSelection").ToString, row("CallHistorySize").ToString})
            Assert.True(Run(Function() f.pnlSettingOptions.Visible AndAlso gCallHistorySize = 5))
            Run(Sub()
                    ' With intercept set to "Always ask", starting a call must show the call
                    ' option panel together with the call type list.
                    _fHome.txtDestinationNo.Text = "15550100999"
                    _fHome.Call_Click()
                    Assert.True(_fCall.pnlCallOption.Visible AndAlso _fCall.ListBoxCallType.Visible)
                End Sub)
            CloseForm(Run(Function() _fCall))
        Finally
            Run(Sub()
                    gCallIntercept = CStr(saved(0))
                    gRouteSelection = CStr(saved(1))
                    gCallHistorySize = CInt(saved(2))
                    ' RunSql binds the array items in order to @p0, @p1 and @p2, so saved must
                    ' keep the order intercept, route, size.
                    RunSql("Update U_Settings Set CallIntercept = @p0, RouteSelection = @p1, CallHistorySize = @p2", saved)
                End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' With U_MetaData renamed away, the call page still opens with the intercept combo hidden.
    ''' Saving still stores the history size and leaves the intercept at its snapshot value.
    ''' </summary>
    <Fact>
    Public Sub CallSettingsOpenAndSaveWhenTheirChoicesCannotBeRead()
        ' Hides and drops any cached settings form, so the form used here is the one the home
        ' click leaves in _fSettings.
        Run(Sub()
                If _fSettings IsNot Nothing Then _fSettings.Hide()
                _fSettings = Nothing
            End Sub)
        Dim f As frmSettings = Settings()
        Dim saved As Object() = Run(Function() New Object() {gCallIntercept, gCallHistorySize})
        ' Every read of U_MetaData fails until Finally renames the table back. The rename runs
        ' after Settings, so only the call page's loading meets the missing table.
        Run(Sub() RunSql("Alter Table U_MetaData Rename To U_MetaData_Off"))
        Try
            Tap(f.ListBoxOptions, 1)
            Run(Sub()
                    Assert.True(f.pnlSettingsCall.Visible AndAlso Not f.cmbCallIntercept.Visible)
                    f.txtCallHisSize.Text = "7"
                End Sub)
            Click(f.gfbSaveSettingsCall)
            Assert.True(Run(Function() f.pnlSettingOptions.Visible AndAlso gCallHistorySize = 7 AndAlso gCallIntercept = CStr(saved(0))))
            Assert.Equal({CStr(saved(0)), "7"}, {Rows("Select CallIntercept From U_Settings")(0)(0).ToString, Rows("Select CallHistorySize From U_Settings")(0)(0).ToString})
        Finally
            ' Renames the table back first, then restores the size. The form is hidden and dropped
            ' so that later tests do not reuse this one, whose intercept combo stayed hidden.
            Run(Sub()
                    RunSql("Alter Table U_MetaData_Off Rename To U_MetaData")
                    gCallHistorySize = CInt(saved(1))
                    RunSql("Update U_Settings Set CallHistorySize = @p0", saved(1))
                    f.Hide()
                    _fSettings = Nothing
                End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Turning forward on sends the number, hides settings and shows the number on home. Reopening
    ''' shows the box still ticked, and turning it off sets home's label to "OFF".
    ''' </summary>
    <Fact>
    Public Sub CallForwardTurnsOnAndOffThroughTheServer()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 2)
        Run(Sub()
                f.chkCallForward.Checked = True
                f.txtCallforward.Text = "+15550100777"
            End Sub)
        Assert.Equal("Call forward is 'ON'", Press(f.gfbSaveCallForward))
        Assert.True(WaitFor(Function() Not f.Visible AndAlso _fHome.lblCallForward.Text = "+15550100777"))
        ' Tapping f again after this click relies on home showing the same settings form instance.
        Click(Run(Function() _fHome.picSettings))
        Tap(f.ListBoxOptions, 2)
        Run(Sub()
                Assert.True(f.chkCallForward.Checked)
                f.chkCallForward.Checked = False
            End Sub)
        Assert.Equal("Call forward is 'OFF'", Press(f.gfbSaveCallForward))
        Assert.True(WaitFor(Function() _fHome.lblCallForward.Text = "OFF"))
    End Sub

    ''' <summary>
    ''' Each server refusal maps to its own message: unknown user, wrong password, then an empty
    ''' number. A dead server then gives the fallback message.
    ''' </summary>
    <Fact>
    Public Sub CallForwardShowsTheMessageOfTheServersResultCode()
        Dim f As frmSettings = Settings()
        ' RegTimer is switched off here. The last assert checks that no save in the loop, and not
        ' the dead-server case, switched it back on.
        Run(Sub() _fHome.RegTimer.Enabled = False)
        For Each c As String() In {({"nobody", "secret", "15550100777", "User not found"}), ({"alice", "wrong", "15550100777", "Md5 vercode error"}), ({"alice", "secret", "", "Invalid parameters"})}
            Click(Run(Function() _fHome.picSettings))
            Tap(f.ListBoxOptions, 2)
            Run(Sub()
                    gUserName = c(0)
                    gPassword = c(1)
                    f.chkCallForward.Checked = True
                    f.txtCallforward.Text = c(2)
                End Sub)
            ' The case changed the global login, so the restoring press brings the default back
            ' even if this case fails.
            Assert.Equal(c(3), PressThenRestoreAlice(f.gfbSaveCallForward))
        Next
        Click(Run(Function() _fHome.picSettings))
        Tap(f.ListBoxOptions, 2)
        WithDeadServer(Sub() Assert.Equal("Undefined Error", Press(f.gfbSaveCallForward)))
        Assert.False(Run(Function() _fHome.RegTimer.Enabled OrElse f.Visible))
    End Sub

    ''' <summary>
    ''' The history request asks for gCallHistorySize records for the signed-in account, and each
    ''' listed item shows its record's called number.
    ''' </summary>
    <Fact>
    Public Sub CallHistoryListsAsManyOfTheAccountsCallsAsItsSize()
        Dim f As frmSettings = Settings()
        Dim size As Integer = Run(Function() gCallHistorySize)
        Run(Sub() gCallHistorySize = 2)
        Try
            ' The size was set to 2 above, so the GET line captured for the tap must carry
            ' nocdr=2.
            Assert.Contains("GET /secureapi/callhistory/cdr.php account=alice&nocdr=2", Printed(Sub() Tap(f.ListBoxOptions, 3)))
            Run(Sub()
                    Assert.True(f.pnlViewCallHistory.Visible AndAlso f.ListBoxCalls.Visible)
                    Assert.Equal(2, f.ListBoxCalls.Items.Count)
                    For i As Integer = 0 To 1
                        ' Each list item carries its CDR in Tag. Text must equal CalledNumber,
                        ' which is digits with an optional leading plus, and Details must not be
                        ' empty.
                        Dim cdr As CDR = DirectCast(f.ListBoxCalls.Items(i).Tag, CDR)
                        Assert.Equal(cdr.CalledNumber, f.ListBoxCalls.Items(i).Text)
                        Assert.Matches("^\+?[0-9]+$", cdr.CalledNumber)
                        Assert.NotEqual("", cdr.Details)
                    Next
                End Sub)
            CloseForm(f)
        Finally
            Run(Sub() gCallHistorySize = size)
        End Try
    End Sub

    <Fact>
    Public Sub CallHistoryParsesTheRecordsAndReportsAFailedFetch()
        Dim f As frmSettings = Settings()
        Const Head As String = "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.0 Transitional//EN'><html>"
        Run(Sub()
                ' After the fixed header, each record ends at "<br/>" and splits at "|" into
                ' number and details. The second record has no "|" and gets empty Details. The
                ' closing "</html>" adds no record, so the list holds two items.
                f.ProcessCallData(Head & "15550100303|2026-12-03 09:05 00:10:00 0.60<br/>15550100302<br/></html>")
                Dim cdrs As CDR() = Enumerable.Range(0, f.ListBoxCalls.Items.Count).Select(Function(i) DirectCast(f.ListBoxCalls.Items(i).Tag, CDR)).ToArray
                Assert.Equal({"15550100303", "2026-12-03 09:05 00:10:00 0.60", "15550100302", ""}, {cdrs(0).CalledNumber, cdrs(0).Details, cdrs(1).CalledNumber, cdrs(1).Details})
                Assert.Equal(2, cdrs.Length)
                ' A reply with only the header and the closing tag clears the list to zero items,
                ' so earlier items never remain.
                f.ProcessCallData(Head & "</html>")
                Assert.Equal(0, f.ListBoxCalls.Items.Count)
            End Sub)
        ' A fetch that fails shows the server error label in place of the list.
        WithDeadServer(Sub() Tap(f.ListBoxOptions, 3))
        Assert.True(Run(Function() f.lblCallDetail.Text = "Server error. Try again." AndAlso f.lblCallDetail.Visible AndAlso Not f.ListBoxCalls.Visible))
        CloseForm(f)
        ' After closing the page, tapping history again with the live server shows the list and
        ' hides the error label.
        Tap(f.ListBoxOptions, 3)
        Assert.True(Run(Function() f.ListBoxCalls.Visible AndAlso Not f.lblCallDetail.Visible))
        CloseForm(f)
    End Sub

    ''' <summary>
    ''' A transfer of 1.50 to another account lowers the shown balance by 1.5, and the page returns
    ''' to the option list.
    ''' </summary>
    <Fact>
    Public Sub TransferFundsSendsTheAmountAndRefreshesTheBalance()
        Dim f As frmSettings = Settings()
        Dim before As Decimal = Balance()
        Tap(f.ListBoxOptions, 4)
        Run(Sub()
                f.txtAccountId.Text = "bob"
                f.txtFundAmount.Text = "1.50"
            End Sub)
        Assert.Equal("Fund transfer successfully.", Press(f.gfbFundTransfer))
        Assert.True(WaitFor(Function() Balance() = before - 1.5D))
        Assert.True(Run(Function() f.pnlSettingOptions.Visible AndAlso Not f.pnlFundTransfer.Visible))

        ' From an account whose password holds characters that have a meaning in a form body.
        Tap(f.ListBoxOptions, 4)
        ' A transfer of 1 into the default account moves its balance from before - 1.5 to before -
        ' 0.5, which the second wait checks. The success message shows that the server accepted
        ' this password as sent.
        Run(Sub()
                gUserName = "carol"
                gPassword = "p&ss=1+2%"
                f.txtAccountId.Text = "alice"
                f.txtFundAmount.Text = "1"
            End Sub)
        Assert.Equal("Fund transfer successfully.", PressThenRestoreAlice(f.gfbFundTransfer))
        Assert.True(WaitFor(Function() Balance() = before - 0.5D))
    End Sub

    ''' <summary>
    ''' The cases are a blank account, a blank amount, a non-numeric amount and an amount beyond the
    ''' balance. Each refusal keeps the transfer page open.
    ''' </summary>
    <Fact>
    Public Sub TransferFundsChecksItsFieldsAndShowsARefusal()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 4)
        For Each c As String() In {({" ", "1", "Account ID missing"}), ({"bob", " ", "Amount missing"}), ({"bob", "ten", "Amount is invalid."}), ({"bob", "1000000", "Insufficient balance."})}
            Run(Sub()
                    f.txtAccountId.Text = c(0)
                    f.txtFundAmount.Text = c(1)
                End Sub)
            Assert.Equal(c(2), Press(f.gfbFundTransfer))
        Next
        Assert.True(Run(Function() f.pnlFundTransfer.Visible))
        CloseForm(f)
    End Sub

    ''' <summary>
    ''' A fresh voucher worth 5 raises the balance by exactly 5 and leaves the recharge page.
    ''' </summary>
    <Fact>
    Public Sub RechargeWithAVoucherTopsUpAndLeavesThePage()
        Dim f As frmSettings = Settings()
        Dim before As Decimal = Balance()
        ' The Guid "N" format gives 32 hex digits without hyphens, so each run uses a code no
        ' earlier run has used.
        Dim code As String = "V" & Guid.NewGuid.ToString("N")
        Server.AddVoucher(code, "4321", 5D)
        Tap(f.ListBoxOptions, 5)
        Run(Sub()
                f.txtRechargeCode.Text = code
                f.txtRechargePin.Text = "4321"
            End Sub)
        Assert.StartsWith("Recharge successful.", Press(f.gfbRecharge))
        Assert.True(WaitFor(Function() Balance() = before + 5D))
        Assert.True(Run(Function() IsRechargeSuccessful AndAlso f.pnlSettingOptions.Visible AndAlso Not f.pnlRecharge.Visible))
    End Sub

    ''' <summary>
    ''' A blank code, a blank PIN and an unknown pair are each refused. The page stays open and
    ''' IsRechargeSuccessful stays false.
    ''' </summary>
    <Fact>
    Public Sub RechargeChecksCodeAndPinAndShowsARefusal()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 5)
        For Each c As String() In {({" ", "1", "Recharge code missing"}), ({"X1", " ", "Recharge PIN missing"}), ({"X1", "1", "Invalid recharge code or PIN."})}
            Run(Sub()
                    f.txtRechargeCode.Text = c(0)
                    f.txtRechargePin.Text = c(1)
                End Sub)
            Assert.Equal(c(2), Press(f.gfbRecharge))
        Next
        Assert.True(Run(Function() f.pnlRecharge.Visible AndAlso Not IsRechargeSuccessful))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 9)
        ' The label is read only while the about panel is visible. A panel that failed to open
        ' yields "" and fails the equality.
        Assert.Equal("Version 1.0.8.8(Beta)", Run(Function() If(f.pnlAbout.Visible, f.lblAppVersion.Text, "")))
        CloseForm(f)
    End Sub

    ''' <summary>
    ''' The new-user button on the login form and options 7 and 8 open browser addresses. The
    ''' members address carries the signed-in id as its id parameter.
    ''' </summary>
    <Fact>
    Public Sub SignUpMyAccountAndHelpOpenTheirAddressesInTheBrowser()
        Dim f As frmSettings = Settings()
        Dim login As frmLogin = Run(Function() New frmLogin)
        Assert.Equal("https://www.dialer-portal.example/unified/wap/register.php", Browsed(Sub() Click(login.Panel2.Controls("gfButtonNewUser"))))
        Assert.Equal("http://m.dialer.example/members.php?id=alice", Browsed(Sub() Tap(f.ListBoxOptions, 7)))
        Assert.Equal("http://m.dialer.example/help.php", Browsed(Sub() Tap(f.ListBoxOptions, 8)))
        ' login was created only to reach its button, so it is disposed on the UI thread.
        Run(Sub() login.Dispose())
        CloseForm(f)
    End Sub

    ''' <summary>
    ''' CloseForm acts as back. From a page it returns to the option list with the list title and
    ''' the home picture shown; from the list it hides the form.
    ''' </summary>
    <Fact>
    Public Sub BackGoesFromAPageToTheListAndFromTheListAway()
        Dim f As frmSettings = Settings()
        Tap(f.ListBoxOptions, 9)
        CloseForm(f)
        Assert.True(Run(Function() f.Visible AndAlso f.pnlSettingOptions.Visible AndAlso Not f.pnlAbout.Visible AndAlso f.picHome.Visible AndAlso f.Text = "GalnoRo Settings"))
        CloseForm(f)
        Assert.False(Run(Function() f.Visible))
    End Sub

    ''' <summary>
    ''' While IsUserRegistered is false, options 1 to 5 are ignored and the list title stays.
    ''' Options 0 and 9 still open their pages.
    ''' </summary>
    <Fact>
    Public Sub OnlySignInSettingsAndAboutOpenWhileUnregistered()
        Dim f As frmSettings = Settings()
        Run(Sub()
                ' Both timers are off, so neither runs during the checks. Only ConnectionTimer is
                ' turned back on, and the final WaitFor expects the user to be registered again
                ' after that.
                _fHome.ConnectionTimer.Enabled = False
                _fHome.RegTimer.Enabled = False
                IsUserRegistered = False
            End Sub)
        Try
            For i As Integer = 1 To 5
                Tap(f.ListBoxOptions, i)
                Assert.Equal("GalnoRo Settings", Run(Function() f.Text))
            Next
            Tap(f.ListBoxOptions, 0)
            Assert.True(Run(Function() f.pnlSettingsSignIn.Visible))
            CloseForm(f)
            Tap(f.ListBoxOptions, 9)
            Assert.True(Run(Function() f.pnlAbout.Visible))
            CloseForm(f)
        Finally
            Run(Sub() _fHome.ConnectionTimer.Enabled = True)
        End Try
        Assert.True(WaitFor(Function() IsUserRegistered))
    End Sub

End Class
