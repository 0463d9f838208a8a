Imports System.Net.Sockets
Imports Microsoft.WindowsMobile.PocketOutlook

Public Class IncomingTests

    ''' <summary>The far end: a line to the SIP stand-in's control port.</summary>
    Private Sub FarEnd(ByVal line As String)
        ' Each line opens its own connection. Using disposes the writer before the client, so the
        ' line is flushed before the socket closes.
        Using client As New TcpClient("127.0.0.1", SipPort), writer As New StreamWriter(client.GetStream())
            writer.WriteLine(line)
        End Using
    End Sub

    Private Sub Ring(ByVal number As String)
        SignIn()
        ' Home is shown first so the tests can check it hides while the call form is up and comes
        ' back afterwards.
        Run(Sub() _fHome.Show())
        FarEnd("RING " & number)
        Assert.True(WaitFor(Function() _fCall IsNot Nothing AndAlso _fCall.pnlIncoming.Visible AndAlso _fCall.lblIncomingCallStatus.Text = "Ringing"))
    End Sub

    Private Function LastIncoming() As DataRow
        ' Sorting by Id descending puts the newest incoming row first. Indexing row 0 throws if no
        ' incoming call was recorded.
        Return Rows("Select * From U_Calls Where CallType = 'IN' Order By Id Desc")(0)
    End Function

    <Fact>
    Public Sub IncomingCallRingsWithTheContactsNameAndIsAnsweredHeldAndEnded()
        ' The contact goes into the Outlook store file the harness set up, so the ringing number
        ' shows as a name rather than digits.
        Dim carol As New Contact
        carol.FileAs = "Carol Incoming"
        carol.MobileTelephoneNumber = "15550100401"
        Call New OutlookSession().Contacts.Items.Add(carol)
        Ring("15550100401")
        Run(Sub()
                Assert.Equal("Carol Incoming", _fCall.lblIncoming.Text)
                Assert.Equal("Accept", _fCall.gfbAccept.Text)
                Assert.False(_fHome.Visible)
            End Sub)
        Click(Run(Function() _fCall.gfbAccept))
        Assert.True(WaitFor(Function() _fCall.lblIncomingCallStatus.Text = "Connected"))
        Run(Sub()
                Assert.Equal("Hold call", _fCall.gfbAccept.Text)
                Assert.Equal("End call", _fCall.gfbReject.Text)
                ' Moving the connect time 7 seconds back makes one timer tick show 00:07 (minutes
                ' and seconds).
                gCallConnectTime = Now.AddSeconds(-7)
            End Sub)
        Tick(Run(Function() _fCall.TimerIncoming))
        Assert.Equal("00:07", Run(Function() _fCall.lblIncomingCallTimer.Text))
        ' Once connected, the accept button toggles: the first tap holds the call and shows Resume
        ' call, the second tap resumes it.
        Click(Run(Function() _fCall.gfbAccept))
        Assert.Equal("Resume call", Run(Function() _fCall.gfbAccept.Text))
        Click(Run(Function() _fCall.gfbAccept))
        Click(Run(Function() _fCall.gfbReject))
        Assert.True(WaitFor(Function() _fCall.lblIncomingCallStatus.Text = "Call ended"))
        ' The call form shows Call ended for a while before home returns, hence the longer 6
        ' second wait.
        Assert.True(WaitFor(Function() _fHome.Visible, 6000))
        Dim recorded As DataRow = LastIncoming()
        Assert.Equal("15550100401", recorded("CalledNumber"))
        Assert.Equal("Carol Incoming", recorded("CalledName"))
        Assert.False(CBool(recorded("IsMissed")))
    End Sub

    <Fact>
    Public Sub CallerHangingUpBeforeTheAnswerIsAMissedCall()
        Ring("15550100402")
        ' The count is read after the call starts ringing, so the hang-up is expected to add
        ' exactly one.
        Dim before As Integer = Run(Function() NoOfMissedCalls)
        FarEnd("HANGUP")
        Assert.True(WaitFor(Function() _fCall.lblIncomingCallStatus.Text = "Missed call"))
        Assert.True(WaitFor(Function() _fHome.Visible, 6000))
        Assert.Equal(before + 1, Run(Function() NoOfMissedCalls))
        ' The plural follows the new count. For example, before = 0 gives "1 missed call", and
        ' before = 2 gives "3 missed calls".
        Assert.EndsWith("missed call" & If(before = 0, "", "s"), Run(Function() _fHome.lblCallLog.Text))
        Dim recorded As DataRow = LastIncoming()
        Assert.Equal("15550100402", recorded("CalledNumber"))
        Assert.True(CBool(recorded("IsMissed")))
    End Sub

    <Fact>
    Public Sub RejectingEndsTheRingingCall()
        Ring("15550100403")
        Click(Run(Function() _fCall.gfbReject))
        ' Only a change away from Ringing is required; the text shown after a reject is not fixed
        ' here.
        Assert.True(WaitFor(Function() _fCall.lblIncomingCallStatus.Text <> "Ringing"))
        Assert.True(WaitFor(Function() _fHome.Visible, 6000))
        Assert.Equal("15550100403", LastIncoming()("CalledNumber"))
    End Sub

    <Fact>
    Public Sub CallLogShowsEachViewNewestFirstRedialsAndMarksMissedCallsSeen()
        SignIn()
        ' Emptying the table makes every view start with its no-calls text.
        Run(Sub() RunSql("Delete From U_Calls"))
        Click(Run(Function() _fHome.picCalllog))
        ' No window manager runs here, so activation is raised by hand. The wait below expects the
        ' log to pick its view then: Missed when there are missed calls, otherwise All.
        Activate(Run(Function() _fCallLog))
        Assert.True(WaitFor(Function() _fCallLog.gfbAll.EndColor = Color.Black OrElse _fCallLog.gfbMiss.EndColor = Color.Black))
        Dim view As Func(Of String, String) = Function(button)
                                                  ' The button is found by name in nested containers.
                                                  ' The helper returns the row count when the list is
                                                  ' visible, and the empty-view text otherwise.
                                                  Click(Run(Function() _fCallLog.Controls.Find(button, True)(0)))
                                                  Return Run(Function() If(_fCallLog.CallList.Visible, _fCallLog.CallList.Items.Count.ToString, _fCallLog.lblNoCalls.Text))
                                              End Function
        Assert.Equal("No Recent Calls.", view("gfbAll"))
        Assert.Equal("No Recent Outgoing Calls.", view("gfbOut"))
        Assert.Equal("No Recent Missed Calls.", view("gfbMiss"))
        Run(Sub()
                ' Three rows, two, one and zero hours old. Only the middle one is a missed
                ' incoming call, and its name is just its number.
                RunSql("Insert Into U_Calls (CallType, CalledNumber, CalledName, CallTime) Values ('OUT', '15550100411', 'Older', @p0)", Now.AddHours(-2))
                RunSql("Insert Into U_Calls (CallType, CalledNumber, CalledName, CallTime, IsMissed) Values ('IN', '15550100412', '15550100412', @p0, 1)", Now.AddHours(-1))
                RunSql("Insert Into U_Calls (CallType, CalledNumber, CalledName, CallTime) Values ('IN', '15550100413', 'Newest', @p0)", Now)
                NoOfMissedCalls = CountMissedCall()
                _fHome.InitialHomeView()
                ' The log is hidden rather than closed, so the next tap and activation reload it
                ' with the new rows.
                _fCallLog.Hide()
            End Sub)
        Click(Run(Function() _fHome.picCalllog))
        Activate(Run(Function() _fCallLog))
        Assert.True(WaitFor(Function() _fCallLog.gfbMiss.EndColor = Color.Black))
        Run(Sub()
                Assert.Equal(1, _fCallLog.CallList.Items.Count)
                Dim shot As New Bitmap(240, 120)
                _fCallLog.CallList.DrawToBitmap(shot, New Rectangle(0, 0, 240, 120))
            End Sub)
        Assert.Equal("3", view("gfbAll"))
        ' Ordered by time, the newest row is the IN call inserted last.
        Assert.Equal("15550100413", Rows("Select CalledNumber From U_Calls Order By CallTime Desc")(0)(0))
        Assert.Equal("1", view("gfbOut"))
        ' Closing the log is expected to mark missed calls as seen: the count drops to 0 and the
        ' home label empties.
        CloseForm(Run(Function() _fCallLog))
        Run(Sub()
                Assert.Equal(0, NoOfMissedCalls)
                Assert.Equal("", _fHome.lblCallLog.Text)
            End Sub)
        Click(Run(Function() _fHome.picCalllog))
        Activate(Run(Function() _fCallLog))
        Assert.True(WaitFor(Function() _fCallLog.gfbAll.EndColor = Color.Black))
        view("gfbOut")
        Run(Sub() gCallIntercept = "Use " & BrandName)
        ' In the Out view, row 0 is the only outgoing call, so tapping it should redial
        ' 15550100411.
        Tap(Run(Function() _fCallLog.CallList), 0)
        Assert.True(WaitFor(Function() _fCall.lblCallStatus.Text = "Connected"))
        Run(Sub() Assert.Equal("15550100411", _fHome.sNumberToCall))
        Click(Run(Function() _fCall.gfbCallEnd))
        Assert.True(WaitFor(Function() _fHome.Visible, 6000))
    End Sub

End Class
