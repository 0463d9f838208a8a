' Runs the call screen of a phone app. It picks how an outgoing call is placed (native phone, an
' HTTP callback request, or a SIP call through the pjsip registrar), shows the call panels and ad
' banners, and handles answer, hold, DTMF keys, speaker and hang-up. LoadForm reads gCallIntercept
' and either shows a three-item option list or goes straight to CallByGSM, CallByCallback or
' CallByBrand. The list's MouseUp maps indexes 0 to 2 onto the same three methods, so that mapping
' depends on the order of CallOptions. Two timers show elapsed time from gCallConnectTime, or
' count ticks through the shared gCallDuration to go back to the home form. Closing is always
' cancelled and the form is only hidden, so its fields and panel visibility carry over between
' calls.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Sipek.Sip
Imports System.Drawing.Imaging
Imports System.Net
Imports System.IO
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Phone
Public Class frmCall
    ''' <summary>
    ''' Font and brush used only by ListBoxCallType_DrawItem to paint each option's text.
    ''' </summary>
    Dim m_itemTitleFont As New Drawing.Font(FontUsed, 13, FontStyle.Regular)
    Dim m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    ''' <summary>
    ''' Text height cached from the first drawn item; 0 means it has not been measured yet.
    ''' </summary>
    Dim m_TitleHeight As Integer = 0
    ''' <summary>
    ''' Both the list's data source and the text DrawItem paints, looked up by e.Index.
    ''' </summary>
    Dim CallOptions() As String
    ''' <summary>
    ''' Kept as fields, so each PostCallbackWebData call replaces the previous request and response.
    ''' </summary>
    Private m_req As Net.HttpWebRequest
    Private m_resp As Net.HttpWebResponse
    Private dataBuffer() As Byte
    Private Const DataBlockSize As Integer = 65536
    Dim CallbackRequest As String = ""
    ''' <summary>
    ''' Recreated by CallByBrand for each SIP call; a statusCode of 0 afterwards is taken as a
    ''' placed call.
    ''' </summary>
    Dim callinfo As SipUaCallInfo
    Dim iMin As Integer = 0
    Dim iSec As Integer = 0
    Dim iHour As Integer = 0

    Public Sub LoadForm()
        LogDebugT("LoadForm() START")
        ' The setting is matched as exact text, including "Use " & BrandName, so a value matching
        ' no case leaves the form as it is.
        Select Case gCallIntercept
            Case "Always ask"
                _fCall.pnlCallDetail.Visible = False
                _fCall.pnlIncoming.Visible = False
                _fCall.pnlCallOption.Visible = True
                _fCall.Panel1.Visible = False
                _fCall.picadver.Visible = False
                ' Index order here is the contract with ListBoxCallType_MouseUp: 0 native phone, 1
                ' callback, 2 SIP call.
                CallOptions = New String(2) {"Use native phone", "Use callback", "Use " & BrandName}
                _fCall.ListBoxCallType.Items.Clear()
                _fCall.ListBoxCallType.DataSource = CallOptions
                _fCall.ListBoxCallType.Visible = True
            Case "Use native phone"
                CallByGSM()
            Case "Use callback"
                CallByCallback()
            Case "Use " & BrandName
                CallByBrand()
        End Select
        LogDebugT("LoadForm() END")
    End Sub
    Public Sub CallByBrand()
        LogDebugT("CallByBrand() START")
        AddLastCall()
        pnlCallOption.Visible = False
        pnlCallDetail.Visible = True
        pnlIncoming.Visible = False
        Panel1.Visible = True
        picadver.Visible = True
        'to resize ad before call
        picadver.Width = InitialBanner.ImageWidth
        picadver.Height = InitialBanner.ImageHeight
        picadver.Image = InitialBanner.Image
        ' Centres the banner in Panel1: with a panel height of 100 and an image height of 40, Top
        ' is 50 - 20 = 30.
        picadver.Top = Panel1.ClientRectangle.Height / 2 - picadver.Height / 2
        picadver.Left = Panel1.ClientRectangle.Width / 2 - picadver.Width / 2
        InitialBanner.IsVisible = True
        AfterCallBanner.IsVisible = False
        'end
        callinfo = New SipUaCallInfo()
        CallBy_Callback = False
        IsOutGoingCall = True
        picCallStatus.Image = New Bitmap(sAppPath & "/Images/list_call" & sVGA & ".png")
        gfbCallEnd.Visible = False
        gfbHold.Visible = False
        Dim i As Integer
        Dim Number As String = ""
        ' An "@" in the number is sent as "%2540", which is "@" percent-encoded twice.
        Number = Replace(_fHome.sNumberToCall, "@", "%2540")
        i = pjsipRegistrar.Instance.makeCallQuatanix(Number, gSIPSERVER, gRouteSelection, "")
        ' The stack returns a negative call id when it cannot place the call.
        If i < 0 Then
            callinfo.statusCode = i
            callinfo.statusText = "Call failed"
        End If
        ' A non-negative id leaves statusCode as the new SipUaCallInfo set it, so the banner
        ' switches to the after-call image; otherwise the failure text is shown.
        If callinfo.statusCode = 0 Then
            'to resize ad after call
            picadver.Width = AfterCallBanner.ImageWidth
            picadver.Height = AfterCallBanner.ImageHeight
            picadver.Image = AfterCallBanner.Image
            picadver.Top = Panel1.ClientRectangle.Height / 2 - picadver.Height / 2
            picadver.Left = Panel1.ClientRectangle.Width / 2 - picadver.Width / 2
            InitialBanner.IsVisible = False
            AfterCallBanner.IsVisible = True
            'end
        Else
            ' Clearing the flag sends TimerCallDuration, if it runs, into its countdown branch
            ' instead of showing elapsed time.
            IsOutGoingCall = False
            lblCallStatus.Text = callinfo.statusText
            gfbCallEnd.Visible = False
        End If
        LogDebugT("CallByBrand() END")
    End Sub
    ''' <summary>
    ''' One button with three roles chosen by its current text: answer a ringing call, then toggle
    ''' hold and resume. The label text therefore acts as call state.
    ''' </summary>
    Private Sub gfbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbAccept.Click
        Dim Result As Integer
        If gfbAccept.Text = "Accept" Then
            m_SoundPlayer.Stop()
            ' Stops the ringtone first, then answers with SIP status 200 (OK).
            Result = pjsipRegistrar.Instance.AnswerCall(200)
        ElseIf _fCall.gfbAccept.Text = "Hold call" Then
            HoldCall()
            _fCall.lblIncomingCallStatus.Text = "On hold"
            _fCall.gfbAccept.Text = "Resume call"
            _fCall.gfbAccept.EndColor = Color.DarkGreen
            _fCall.gfbAccept.StartColor = Color.LightGreen
        ElseIf _fCall.gfbAccept.Text = "Resume call" Then
            UnHoldCall()
            _fCall.lblIncomingCallStatus.Text = "Connected"
            _fCall.gfbAccept.Text = "Hold call"
            _fCall.gfbAccept.EndColor = Color.DimGray
            _fCall.gfbAccept.StartColor = Color.LightGray
        End If
    End Sub

    Private Sub picadver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picadver.Click
        ' The two flags are checked separately; the shown methods always set them as opposites, so
        ' a click opens the link of the banner on screen.
        If InitialBanner.IsVisible Then
            System.Diagnostics.Process.Start("IExplore.exe", InitialBanner.ImageClick)
        End If
        If AfterCallBanner.IsVisible Then
            System.Diagnostics.Process.Start("IExplore.exe", AfterCallBanner.ImageClick)
        End If
    End Sub
    Private Sub TimerCallDuration_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCallDuration.Tick
        Dim dDate As Date
        ' This increment only matters in the countdown branch; the outgoing branch overwrites it
        ' with the real elapsed seconds.
        gCallDuration = gCallDuration + 1
        If IsOutGoingCall Then
            gCallDuration = DateDiff(DateInterval.Second, gCallConnectTime, Date.Now)
            ' Elapsed seconds are turned into a time of day for formatting: 75 seconds shows as
            ' "01:15", and from 3600 seconds on the hours are added.
            dDate = TimeSerial(-12, 0, gCallDuration)
            If gCallDuration < 3600 Then
                lblCallTimer.Text = dDate.ToString("mm:ss")
            Else
                lblCallTimer.Text = dDate.ToString("hh:mm:ss")
            End If
            lblCallTimer.Refresh()
        ElseIf gCallDuration = 3 Then
            LogDebugT("TimerCallDuration_Tick(), 1, gCallDuration=3")
            _fHome.Show()
            _fHome.InitialHomeView()
            TimerCallDuration.Enabled = False
            TimerCallDuration.Interval = 1
        End If
    End Sub

    Private Sub chkSpeaker_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSpeaker.CheckStateChanged
        TurnSpeakerOnOff(chkSpeaker.Checked)
    End Sub

    Private Sub gfbCallEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbCallEnd.Click
        DestroyCall()
    End Sub

    Private Sub TimerIncoming_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerIncoming.Tick
        Dim dDate As Date
        gCallDuration += 1
        If IsIncomingCall Then
            ' A missed call only advances the counter here; the check at 10 does nothing.
            If IsMissed Then
                If gCallDuration = 10 Then
                End If
            Else
                ' An answered incoming call shows time since gCallConnectTime, as the outgoing
                ' timer does.
                gCallDuration = DateDiff(DateInterval.Second, gCallConnectTime, Date.Now)
                dDate = TimeSerial(-12, 0, gCallDuration)
                If gCallDuration < 3600 Then
                    lblIncomingCallTimer.Text = dDate.ToString("mm:ss")
                Else
                    lblIncomingCallTimer.Text = dDate.ToString("hh:mm:ss")
                End If
            End If
        ElseIf gCallDuration = 3 Then
            LogDebugT("TimerIncoming_Tick(), gCallDuration=3")
            _fHome.Show()
            _fHome.InitialHomeView()
            TimerIncoming.Enabled = False
            TimerIncoming.Interval = 1
        End If

    End Sub

    Private Sub gfbReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbReject.Click
        'end call
        If gfbReject.Text = "End call" Then
            DestroyCall()
        Else
            m_SoundPlayer.Stop()
            _fCall.TimerIncoming.Enabled = False
            _fCall.TimerIncoming.Interval = 1
            ' gCallDuration is shared with both timers' countdown branches, so it is reset before
            ' the call is torn down.
            gCallDuration = 0
            DestroyCall()
        End If
    End Sub

    Private Sub frmCall_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' And binds tighter than Or: this is (no outgoing and no incoming call) or the status
        ' still reads "Making Call". During a connected call the close request is simply
        ' cancelled.
        If Not IsOutGoingCall And Not IsIncomingCall Or _fCall.lblCallStatus.Text = "Making Call" Then
            If _fCall.lblCallStatus.Text = "Making Call" Then
                CallBy_Callback = False
                IsOutGoingCall = False
                IsIncomingCall = False
            End If
            TimerCallDuration.Enabled = False
            TimerCallDuration.Interval = 1
            TimerIncoming.Enabled = False
            TimerIncoming.Interval = 1
            _fHome.InitialHomeView()
            _fHome.Show()
            _fCall.Hide()
            ' Cancelling and hiding keeps the single shared _fCall instance alive for the next
            ' call.
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub frmCall_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If IsCallDisconnected = False Then
            ' Codes 48 to 57 are the digits 0 to 9, so only digits, "#" and "*" are sent as DTMF,
            ' and only while the call is up.
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or e.KeyChar = "#" Or e.KeyChar = "*" Then
                pjsipRegistrar.Instance.DialDTMF(0, e.KeyChar.ToString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' POSTs form data and returns the trimmed response body, or "ERR=Exception" on any exception.
    ''' CallByCallback retries once on that marker.
    ''' </summary>
    Public Function PostCallbackWebData(ByVal URL As String, ByVal PostString As String) As String
        Dim objResponseReader As IO.StreamReader, objRequestWriter As IO.StreamWriter
        Dim buf As String = ""
        Dim result As String = ""
        objRequestWriter = Nothing
        LogDebugT("PostCallbackWebData() START")
        m_req = CType(HttpWebRequest.Create(URL), Net.HttpWebRequest)
        m_req.Method = "POST"
        ' The character count equals the UTF-8 bytes the StreamWriter sends only when every
        ' character is ASCII.
        m_req.ContentLength = PostString.Length
        m_req.ContentType = "application/x-www-form-urlencoded"
        ' 15 000 ms applies to getting the request stream and the response, and this runs on the
        ' caller's (UI) thread.
        m_req.Timeout = 15000
        LogDebugT("PostCallbackWebData(), addr=" & m_req.Address.AbsoluteUri)
        Try
            objRequestWriter = New IO.StreamWriter(m_req.GetRequestStream())
            objRequestWriter.Write(PostString)
            LogDebugT("PostCallbackWebData(), poststring length=" & PostString.Length.ToString)
            ' The body must be closed before GetResponse, because that is what ends the upload and
            ' sends the request.
            objRequestWriter.Close()

            m_resp = CType(m_req.GetResponse(), Net.HttpWebResponse)
            objResponseReader = New IO.StreamReader(m_resp.GetResponseStream())
            buf = objResponseReader.ReadToEnd
            LogDebugT("PostCallbackWebData(), buf = [" & buf & "]")
            result = Trim(buf)
        Catch WebEx As Exception
            ErrorLog.Append(WebEx.Message & "Result=" & result, WebEx.StackTrace)
            result = "ERR=Exception"
        Finally
            ' The reader stays Nothing when the exception comes before the response arrives, hence
            ' the check.
            If Not objResponseReader Is Nothing Then
                objResponseReader.Close()
            End If
            If Not m_resp Is Nothing Then
                m_resp.Close()
            End If
        End Try
        If Not objRequestWriter Is Nothing Then
            objRequestWriter.Close()
        End If
        LogDebugT("PostCallbackWebData() END, result=" & result)
        Return result
    End Function

    Public Sub New()
        InitializeComponent()
        ' Fits the form to the screen's working area minus a bar height: 26 px, or 55 px on
        ' screens taller than 700 px. For example, a 320 px area gives 294.
        Dim s As Screen = Windows.Forms.Screen.PrimaryScreen
        Dim h As Integer = 26
        If s.WorkingArea.Height > 700 Then
            h = 55
        End If
        Dim nheight As Integer = s.WorkingArea.Height - h
        Me.Height = nheight
        ' Pins Panel1 to the bottom of the resized form before the banner is centred in it.
        Panel1.Location = New Point(0, Me.Height - Panel1.Height)
        picadver.Top = Panel1.ClientRectangle.Height / 2 - picadver.Height / 2
        picadver.Left = Panel1.ClientRectangle.Width / 2 - picadver.Width / 2
        Me.Text = BrandName & " Call"
        gfbHold.EndColor = Color.DimGray
        gfbHold.StartColor = Color.LightGray

        gfbCallEnd.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbHold.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbAccept.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbReject.FillDirection = GradientFill.FillDirection.TopToBottom
    End Sub

    ''' <summary>
    ''' Owner-draws each call option: a grey background when selected, a blank 20 px icon slot, then
    ''' the text.
    ''' </summary>
    Private Sub ListBoxCallType_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxCallType.DrawItem
        Dim imgattr As ImageAttributes = New ImageAttributes
        Dim img As Bitmap
        Dim xOffset As Int32 = 3
        Dim yOffset As Int32 = 3
        Dim separator As Bitmap
        Dim CallType As String = ""
        ' Drawing is clipped to this item's bounds; ResetClip below restores it on both paths.
        e.Graphics.SetClip(e.Bounds)
        If ListBoxCallType.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If
        CallType = Trim(CallOptions(e.Index))
        img = New Bitmap(20, 20)
        separator = New Bitmap(sAppPath & "/Images/list_separator_line.png")
        ' The colour key is the blank bitmap's own corner pixel, so the whole image draws
        ' transparent and leaves an empty gap before the text.
        imgattr.SetColorKey(img.GetPixel(0, 0), img.GetPixel(0, 0))
        If m_TitleHeight = 0 Then
            m_TitleHeight = e.Graphics.MeasureString(CallType, m_itemTitleFont).Height
        End If
        ' An index past the item count skips drawing but still resets the clip and disposes the
        ' bitmaps.
        If e.Index > ListBoxCallType.Items.Count - 1 Then
            GoTo SkipDraw
        End If
        Dim rect As Rectangle
        rect = New Rectangle(e.Bounds.Left + xOffset, e.Bounds.Top + yOffset, img.Width, img.Height)
        e.Graphics.DrawImage(img, rect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgattr)
        ' The text starts 3 + 20 + 10 = 33 px from the item's left edge.
        e.Graphics.DrawString(CallType, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + xOffset + img.Width + 10, e.Bounds.Top + yOffset)
        DrawLine(e)
SkipDraw:
        e.Graphics.ResetClip()
        img.Dispose()
        separator.Dispose()
        imgattr.Dispose()
    End Sub

    Private Sub ListBoxCallType_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxCallType.MouseUp
        LogDebugT("ListBoxCallType_MouseUp() START")
        ' SelectedIndex is -1 when nothing is selected, so no call method runs.
        If ListBoxCallType.SelectedIndex >= 0 Then
            Select Case ListBoxCallType.SelectedIndex
                Case 0
                    CallByGSM()
                Case 1
                    CallByCallback()
                Case 2
                    CallByBrand()
            End Select
        End If
        LogDebugT("ListBoxCallType_MouseUp() END")
    End Sub
    Public Sub CallByGSM()
        'Lets initiate GSM call by default system
        'So we put IsInitiatedGSMCall flag true to manage call response later on
        AddLastCall()
        CallBy_Callback = False
        IsInitiatedGSMCall = True
        ' Hands the number to the device's own dialer through the OpenNETCF phone API.
        Phone.MakeCall(_fHome.sNumberToCall)
    End Sub
    Public Sub CallByCallback()
        'code for call back
        Dim results As String, PostData As String
        AddLastCall()
        CallBy_Callback = True
        ' Without gHPNo no callback request is sent; the user is told and returned home.
        If gHPNo = "" Then
            MessageBox.Show("Cannot do a callback call." & vbCrLf & _
                "Please contact your service provider.")
            _fHome.Show()
            _fHome.InitialHomeView()
        Else
            pnlCallOption.Visible = False
            pnlCallDetail.Visible = True
            pnlIncoming.Visible = False
            Panel1.Visible = True
            picadver.Visible = True
            picadver.Width = InitialBanner.ImageWidth
            picadver.Height = InitialBanner.ImageHeight
            picadver.Image = InitialBanner.Image
            picadver.Top = Panel1.ClientRectangle.Height / 2 - picadver.Height / 2
            picadver.Left = Panel1.ClientRectangle.Width / 2 - picadver.Width / 2
            InitialBanner.IsVisible = True
            AfterCallBanner.IsVisible = False

            IsOutGoingCall = True
            picCallStatus.Image = New Bitmap(sAppPath & "/Images/list_call" & sVGA & ".png")
            ' Unlike CallByBrand, the End button stays visible, so the user can cancel while the
            ' request is pending.
            gfbCallEnd.Visible = True
            gfbHold.Visible = False
            ' Forces the call panel to paint before the blocking POST below, which can take up to
            ' 15 s per attempt.
            _fCall.Refresh()

            'Beging callback process
            PostData = ""
            ' Values are percent-encoded, so &, =, + or % in them reach the server as typed.
            PostData = "destphno=" & Uri.EscapeDataString(_fHome.sNumberToCall)
            PostData = PostData & "&username=" & Uri.EscapeDataString(gUserName)
            PostData = PostData & "&passwd=" & Uri.EscapeDataString(gPassword)
            PostData = PostData & "&brand=" & BrandNameAPI
            ' Each build target sends its own access number; any other BuildFor value sends none.
            Select Case BuildFor
                Case "LAB"
                    PostData = PostData & "&accessno=15550100101"
                Case "QC"
                    PostData = PostData & "&accessno=15550100102"
                Case "LIVE"
                    PostData = PostData & "&accessno=" & Uri.EscapeDataString("+6500000103")
            End Select
            ' Only an exception result triggers one more attempt; an error text in the body is not
            ' retried. A result other than "ERR=0|..." is shown and ends the call.
            results = PostCallbackWebData(URLCallbackInternet, PostData)
            If results = "ERR=Exception" Then
                results = PostCallbackWebData(URLCallbackInternet, PostData)
            End If
            If Not results.StartsWith("ERR=0|") Then
                ' The message shows the text after the last "ERRORTEXT=", or the whole result when
                ' it is absent. For example, "ERR=1|ERRORTEXT=Bad login" shows "Bad login".
                Dim parts() As String = Split(results, "ERRORTEXT=")
                MessageBox.Show("Callback request failed." & vbCrLf & parts(UBound(parts)), gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                DestroyCall()
            End If


            'End .. code for call back
        End If
    End Sub
    Private Sub gfbHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbHold.Click
        ' Any text other than "Hold call" is treated as resume, so the two labels must stay in
        ' step with the hold state.
        If _fCall.gfbHold.Text = "Hold call" Then
            HoldCall()
            _fCall.lblCallStatus.Text = "On hold"
            _fCall.gfbHold.Text = "Resume call"
            _fCall.gfbHold.EndColor = Color.Green
            _fCall.gfbHold.StartColor = Color.LightGreen
        Else
            UnHoldCall()
            _fCall.lblCallStatus.Text = "Connected"
            _fCall.gfbHold.Text = "Hold call"
            _fCall.gfbHold.EndColor = Color.DimGray
            _fCall.gfbHold.StartColor = Color.LightGray
        End If
    End Sub

    Private Sub TimerSpeakerOnOff_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSpeakerOnOff.Tick
        ' One-shot: the timer disables itself, and unchecking the box raises CheckStateChanged,
        ' which turns the speaker off.
        TimerSpeakerOnOff.Enabled = False
        chkSpeaker.Checked = False
    End Sub

    Private Sub ListBoxCallType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxCallType.SelectedIndexChanged

    End Sub
End Class
