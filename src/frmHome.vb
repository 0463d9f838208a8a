' Main dialer screen. It lays out its controls for the screen size and watches connectivity,
' registration, banner and version state on timers. It turns a typed number into a call, a
' phonebook entry or a text message through a three-entry owner-drawn option list. The shared form
' variables (_fCall, _fLogin, _fContacts and others) are reused or created here, and some of them
' are hidden again on shutdown. Data moves through public fields and globals: the number goes into
' sNumberToCall before a form is opened, and registration and version flags are set elsewhere and
' polled by the timers.
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlClient

Public Class frmHome
    Inherits System.Windows.Forms.Form
    Dim FlagContact As Boolean
    ''' <summary>
    ''' Holds the number being dialled or texted. It is written from txtDestinationNo before the
    ''' call is created or the SMS form is opened.
    ''' </summary>
    Public sNumberToCall As String = ""
    Public sClickWhat As String = ""
    Dim CallOptions As String()
    ''' <summary>
    ''' Font for the option list titles. It is built once per form from the FontUsed face at size 13
    ''' and reused on every DrawItem.
    ''' </summary>
    Private m_itemTitleFont As New Font(FontUsed, 13, FontStyle.Regular)
    Private m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    ''' <summary>
    ''' Cached height of a title line. Zero means not measured yet; the first DrawItem fills it and
    ''' later draws reuse it.
    ''' </summary>
    Private m_TitleHeight As Integer = 0
    ''' <summary>
    ''' Set only by the Call entry of ListBoxCallOption_MouseUp. It is cleared in frmHome_GotFocus
    ''' once _fCall exists and has been focused.
    ''' </summary>
    Dim bCallPlaced As Boolean = False 'flag to call after dismiss from MSG

    ''' <summary>
    ''' Closing doubles as application exit, and the default button is No. If the user confirms, any
    ''' open child forms are hidden, then the hook, the line monitor and ShutDown run before
    ''' Application.Exit. Any other answer cancels the close, so the form stays open.
    ''' </summary>
    Private Sub frmHome_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If MessageBox.Show("This will close " + gMessageTitle + " dialer." + vbCrLf + "Are you sure?", "Quit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            If Not _fCall Is Nothing Then _fCall.Hide()
            If Not _fContacts Is Nothing Then _fContacts.Hide()
            If Not _fSettings Is Nothing Then _fSettings.Hide()
            If Not _fServices Is Nothing Then _fServices.Hide()
            If Not _fLogin Is Nothing Then _fLogin.Hide()
            If Not _fCallLog Is Nothing Then _fCallLog.Hide()
            Me.Hide()
            CloseHook()
            m_LineMonitor.ShutDown()

            ShutDown()

            Application.Exit()
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Brings the call form to the front the first time the home form regains focus after a call
    ''' was placed. If _fCall is still Nothing the flag stays set, and a later focus event tries
    ''' again.
    ''' </summary>
    Private Sub frmHome_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If bCallPlaced Then
            If Not _fCall Is Nothing Then
                _fCall.Focus()
                bCallPlaced = False
            End If
        End If
    End Sub

    Private Sub frmHome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogDebugT("frmHome_Load() START")

        picChat.Visible = False 'hide CHAT

        'populate the call option list
        CallOptions = New String(2) {"Call", "Save to phonebook", "Send text message"}

        ListBoxCallOption.Items.Clear()
        ListBoxCallOption.DataSource = CallOptions
        ListBoxCallOption.Visible = False
        ' Starts with no selection so that no entry is highlighted or acted on before the user
        ' taps one.
        ListBoxCallOption.SelectedIndex = -1

        Cursor.Current = Cursors.WaitCursor
        _fHome.pnlCall.Visible = False

        LogDebugT("frmHome_Load() END")

    End Sub

    Private Sub picLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogin.Click
        ' The login form is opened only while the status label does not read "Online". An existing
        ' login form is reused and activated rather than created again.
        If lblLoginStatus.Text <> "Online" Then
            If _fLogin Is Nothing Then
                _fLogin = New frmLogin
                _fLogin.Show()
            Else
                _fLogin.Show()
                _fLogin.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as picLogin_Click, for taps on the panel and its labels.
    ''' </summary>
    Private Sub pnlLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlLogin.Click, lblLoginStatus.Click, lblUserName.Click
        If lblLoginStatus.Text <> "Online" Then
            If _fLogin Is Nothing Then
                _fLogin = New frmLogin
                _fLogin.Show()
            Else
                _fLogin.Show()
                _fLogin.Activate()
            End If
        End If
    End Sub

    Private Sub txtDestinationNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestinationNo.GotFocus
    End Sub

    Private Sub txtDestinationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestinationNo.TextChanged
        ' Text that is empty or only whitespace hides the call panel and option list. Any other
        ' text shows both.
        If Trim(txtDestinationNo.Text) <> "" Then
            If txtDestinationNo.Text.Length > 0 Then
                _fHome.pnlCall.Visible = True
                _fHome.ListBoxCallOption.Visible = True
            End If
        Else
            _fHome.pnlCall.Visible = False
            _fHome.ListBoxCallOption.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True when every character is a digit, with an optional "+" allowed only as the first
    ''' character. For example, "+6512" gives True, "65+12" stops at index 2 with False, and "12a"
    ''' gives False. An empty string skips the loop and returns True.
    ''' </summary>
    Public Function CheckNumber(ByVal sInput As String) As Boolean

        Dim i As Int16 = 0
        Dim bFlag As Boolean = True

        For i = 0 To sInput.Length - 1

            ' A "+" anywhere after the first position rejects the number at once. A leading "+"
            ' falls through to the else branch, where it is accepted.
            If i > 0 And sInput(i) = "+" Then
                bFlag = False
                Exit For
            Else
                If (Asc(sInput(i)) >= 48) And (Asc(sInput(i)) <= 57) Or (sInput(i) = "+") Then
                Else
                    bFlag = False
                    Exit For
                End If
            End If
        Next

        Return bFlag

    End Function

    Private Sub picBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Looks the typed number up in the contacts and passes CreateCall a display label. That label
    ''' is the contact name when one is found and otherwise td.sNumber. The number is not run
    ''' through CheckNumber here.
    ''' </summary>
    Public Sub Call_Click()
        Dim td As Struct_RecipientDetails

        LogDebugT("Call_Click() START")

        sNumberToCall = txtDestinationNo.Text

        td = SearchContacts(sNumberToCall)

        ' IIf evaluates both branches before choosing one, so both td fields are read either way.
        CreateCall(sNumberToCall, IIf(td.sRecipientName <> "", td.sRecipientName, td.sNumber))

        LogDebugT("Call_Click() END")


    End Sub

    ''' <summary>
    ''' A new call log form is created on each tap rather than an existing one being reused.
    ''' </summary>
    Private Sub picCalllog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCalllog.Click
        _fCallLog = New frmCallLog
        _fCallLog.Show()
    End Sub

    Private Sub btnCallContactMob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnCallContactWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Returns the home screen to its idle state: keyboard off, option list hidden and unselected,
    ''' number box cleared and focused. It also refreshes the missed-call label. For example, 1
    ''' gives "1 missed call", 3 gives "3 missed calls", and zero or below clears the label.
    ''' </summary>
    Sub InitialHomeView()

        If _fHome.InputPanel1.Enabled Then _fHome.InputPanel1.Enabled = False

        pnlCall.Visible = False
        ListBoxCallOption.SelectedIndex = -1
        ListBoxCallOption.Visible = False

        txtDestinationNo.Text = ""
        txtDestinationNo.Focus()

        If NoOfMissedCalls > 0 Then

            If NoOfMissedCalls = 1 Then
                _fHome.lblCallLog.Text = "1 missed call"

            Else
                _fHome.lblCallLog.Text = NoOfMissedCalls & " missed calls"

            End If
        Else
            _fHome.lblCallLog.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' The emptiness check uses the raw text, CheckNumber uses the trimmed text, and the editor
    ''' receives the untrimmed text. The contact editor is shown modally.
    ''' </summary>
    Sub SaveToPhonebook_Click()
        If txtDestinationNo.Text <> "" Then

            If CheckNumber(Trim(txtDestinationNo.Text)) Then
                'check validity of the number
                Cursor.Current = Cursors.WaitCursor
                _fContactEditor = New frmContactEditor
                _fContactEditor.Edit(txtDestinationNo.Text)
                _fContactEditor.ShowDialog()
            Else
                MessageBox.Show("Not a proper number.", gMessageTitle)
            End If

        Else
            MessageBox.Show("You must enter a number.", gMessageTitle)
        End If
    End Sub

    ''' <summary>
    ''' Same checks as SaveToPhonebook_Click. The number is stored in sNumberToCall before the SMS
    ''' form is created and shown modally.
    ''' </summary>
    Sub SendSMSToNumber_Click()
        If txtDestinationNo.Text <> "" Then

            If CheckNumber(Trim(txtDestinationNo.Text)) Then
                'check validity of the number
                Cursor.Current = Cursors.WaitCursor
                sNumberToCall = txtDestinationNo.Text
                _fSMS = New frmSMS
                _fSMS.ShowDialog()
            Else
                MessageBox.Show("Not a proper number.", gMessageTitle)
            End If

        Else
            MessageBox.Show("You must enter a number.", gMessageTitle)
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, and unlike SendSMSToNumber_Click it skips number validation and opens
    ''' the SMS form modelessly.
    ''' </summary>
    Private Sub btnSMSContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        sNumberToCall = txtDestinationNo.Text
        _fSMS = New frmSMS
        _fSMS.Show()
    End Sub

    ''' <summary>
    ''' Calls Register on every tick for as long as the timer stays enabled.
    ''' </summary>
    Private Sub RegTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegTimer.Tick
        LogDebugT("RegTimer_Tick() START")
        Register()
        LogDebugT("RegTimer_Tick() END")
    End Sub

    ''' <summary>
    ''' Polls until gAdInfo becomes positive. The timer then sizes picadver to the banner image,
    ''' shows it, enables the Services icon and switches itself off. Setting IsVisible is what lets
    ''' picadver_Click open the banner link.
    ''' </summary>
    Private Sub AdInfoTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdInfoTimer.Tick

        LogDebugT("AdInfoTimer_Tick() START")

        If gAdInfo > 0 Then

            LogDebugT("AdInfoTimer_Tick() : gAdInfo=" & gAdInfo)

            _fHome.picServices.Enabled = True 'enable SERVICE icon

            _fHome.picadver.Width = InitialBanner.ImageWidth
            _fHome.picadver.Height = InitialBanner.ImageHeight
            _fHome.picadver.Image = InitialBanner.Image
            InitialBanner.IsVisible = True
            'To centerize the picAd to the Panel2
            picadver.Top = ((Panel2.ClientRectangle.Height / 2) - (picadver.Height / 2))
            picadver.Left = ((Panel2.ClientRectangle.Width / 2) - (picadver.Width / 2))
            _fHome.AdInfoTimer.Enabled = False
            _fHome.AdInfoTimer.Interval = 1

            LogDebugT("AdInfoTimer_Tick() : done")

        End If

        LogDebugT("AdInfoTimer_Tick() END")

    End Sub

    Private Sub VersionInfoTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionInfoTimer.Tick

        LogDebugT("VersionInfoTimer_Tick() START")

        ' Waits for version info and a completed registration together. Until both hold, each tick
        ' only logs.
        If gVersionInfo > 0 And IsUserRegistered Then

            LogDebugT("VersionInfoTimer_Tick() : gVersionInfo=" & gVersionInfo)

            ' The timer is disabled before any modal dialog opens, so further ticks cannot reach
            ' the update form while it is showing.
            _fHome.VersionInfoTimer.Enabled = False
            _fHome.VersionInfoTimer.Interval = 1

            Select Case gVersionRequired
                Case VersionComparison.Same 'Nothing to do afterall
                    LogDebugT("VersionInfoTimer_Tick() : Same")

                ' The Mandatory and Optional cases run the same code. Both store the result in
                ' VersionRequired before frmUpdate is shown.
                Case VersionComparison.Mandatory

                    LogDebugT("VersionInfoTimer_Tick() : Mandatory")
                    VersionRequired = gVersionRequired
                    _fSoftwareUpdate = New frmUpdate
                    _fSoftwareUpdate.ShowDialog()

                Case VersionComparison.Optional

                    LogDebugT("VersionInfoTimer_Tick() : Optional")
                    VersionRequired = gVersionRequired
                    _fSoftwareUpdate = New frmUpdate
                    _fSoftwareUpdate.ShowDialog()

                Case VersionComparison.Error 'Nothing to do afterall
                    LogDebugT("VersionInfoTimer_Tick() : Error")
            End Select

            ' Resetting the counter means this result is handled only once, even if the timer is
            ' enabled again.
            gVersionInfo = 0
        End If

        LogDebugT("VersionInfoTimer_Tick() END")

    End Sub

    Private Sub picVoiceMesg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVoiceMesg.Click
        Cursor.Current = Cursors.WaitCursor
        _fSMS = New frmSMS
        _fSMS.Show()
    End Sub

    ''' <summary>
    ''' Runs as a connectivity watchdog. On loss it destroys any call, switches the UI to a
    ''' no-connectivity state and clears IsUserRegistered. Clearing that flag makes the next
    ''' connected tick register again.
    ''' </summary>
    Private Sub ConnectionTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionTimer.Tick

        If Not IsConnected() Then

            DestroyCall()

            _fHome.picLogin.Image = New Bitmap(sAppPath & "/Images/list_status_noconnection" & sVGA & ".png")
            _fHome.lblLoginStatus.Text = "No Connectivity"
            _fHome.lblLoginStatus.ForeColor = Color.FromArgb(250, 64, 64)

            _fHome.pnlDestination.Visible = False
            _fHome.pnlBalance.Visible = False
            _fHome.pnlCallLog.Visible = False
            _fHome.pnlVoicemail.Visible = False

            ' The status label moves into the user-name position and stretches to the panel's
            ' right edge, so the longer text fits.
            _fHome.lblLoginStatus.Left = _fHome.lblUserName.Left
            _fHome.lblLoginStatus.Width = _fHome.pnlLogin.Width - _fHome.lblLoginStatus.Left
            _fHome.lblLoginStatus.TextAlign = ContentAlignment.TopLeft
            _fHome.picServices.Enabled = False '4/10/2007
            _fHome.pnlCall.Visible = False '5/10/2007
            IsUserRegistered = False

        Else

            ' Register is not called while IsRegistering is set, so two registration attempts are
            ' not started from this timer.
            If (Not IsUserRegistered) And (Not IsRegistering) Then

                LogDebugT("ConnectionTimer_Tick() : call Register")
                Register()

            End If
        End If

    End Sub

    ''' <summary>
    ''' An existing contacts form is reused, but its list is cleared and hidden first. A loading
    ''' label is shown and tmrLoadContact is enabled, so the contacts are loaded again each time.
    ''' </summary>
    Private Sub picBuddies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBuddies.Click
        If _fContacts Is Nothing Then
            _fContacts = New frmContacts
            _fContacts.Show()
        Else
            _fContacts.ListBoxContacts.Items.Clear()
            _fContacts.lblLoading.Visible = True
            _fContacts.ListBoxContacts.Visible = False
            _fContacts.tmrLoadContact.Enabled = True
            _fContacts.Show()
            _fContacts.Activate()
        End If
    End Sub

    Private Sub picSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSettings.Click
        If _fSettings Is Nothing Then
            _fSettings = New frmSettings
            _fSettings.Show()
        Else
            _fSettings.Show()
            _fSettings.Activate()
        End If
    End Sub

    Private Sub picHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHome.Click
        InitialHomeView()
    End Sub

    ''' <summary>
    ''' Owner-draws one option entry with a background that depends on selection, an icon chosen by
    ''' index, and the title from CallOptions. Bitmaps are loaded from disk on each draw and
    ''' disposed at the end.
    ''' </summary>
    Private Sub ListBoxCallOption_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxCallOption.DrawItem

        Dim imageAttributes As New System.Drawing.Imaging.ImageAttributes()
        Dim separator As Bitmap
        Dim itemBitMap As Bitmap
        Dim ItemRect As Rectangle
        Dim LeftMargin, TopMargin As Integer
        Dim sTitle As String

        LeftMargin = 3
        TopMargin = 3
        sTitle = ""

        ' Clipping to the item bounds keeps the drawing inside this entry's row.
        e.Graphics.SetClip(e.Bounds)

        If ListBoxCallOption.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If

        sTitle = Trim(CallOptions(e.Index))

        Select Case e.Index
            Case 0
                itemBitMap = New Bitmap(sAppPath & "/Images/list_call" & sVGA & ".png")
            Case 1
                itemBitMap = New Bitmap(sAppPath & "/Images/list_service_wallpaper" & sVGA & ".png")
            Case 2
                itemBitMap = New Bitmap(sAppPath & "/Images/list_sms" & sVGA & ".png")
        End Select

        separator = New Bitmap(sAppPath & "/Images/list_separator_line.png")

        ' The icon's top-left pixel is made the transparent colour, so that pixel colour does not
        ' show around the icon.
        Dim c As Color = itemBitMap.GetPixel(0, 0)
        imageAttributes.SetColorKey(c, c)

        If m_TitleHeight = 0 Then
            m_TitleHeight = e.Graphics.MeasureString(sTitle, m_itemTitleFont).Height
        End If

        If e.Index <= ListBoxCallOption.Items.Count - 1 Then

            ' The icon sits 3 px in from the item's left and top edges. The title starts 10 px to
            ' the right of the icon; with a 32 px icon and bounds starting at 0, the text begins
            ' at x = 45.
            ItemRect = New Rectangle(e.Bounds.Left + LeftMargin, e.Bounds.Top + TopMargin, itemBitMap.Width, itemBitMap.Height)

            ' draw the item bitmap
            e.Graphics.DrawImage(itemBitMap, ItemRect, 0, 0, itemBitMap.Width, itemBitMap.Height, GraphicsUnit.Pixel, imageAttributes)
            ' draw the item text
            e.Graphics.DrawString(sTitle, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + LeftMargin + itemBitMap.Width + 10, e.Bounds.Top + TopMargin)

            Call DrawLine(e)

        End If

        e.Graphics.ResetClip()
        itemBitMap.Dispose()
        separator.Dispose()
        imageAttributes.Dispose()

    End Sub

    ''' <summary>
    ''' Handles taps, dispatching on the selected index with the same 0 to 2 order as CallOptions.
    ''' After a call, bCallPlaced is set so the next home focus brings up the call form.
    ''' </summary>
    Private Sub ListBoxCallOption_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxCallOption.MouseUp
        If ListBoxCallOption.SelectedIndex >= 0 And ListBoxCallOption.SelectedIndex <= 2 Then

            Select Case ListBoxCallOption.SelectedIndex

                Case 0
                    Call_Click()
                    bCallPlaced = True

                Case 1
                    SaveToPhonebook_Click()

                Case 2
                    SendSMSToNumber_Click()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' All layout happens after InitializeComponent, because it moves and resizes controls that
    ''' this call creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim b As Screen = Screen.PrimaryScreen

        Dim iOffset As Int32 = 26
        Dim PanelMargin As Int32 = 4

        ' A working area taller than 700 px is treated as VGA, which uses a larger height offset,
        ' a wider margin, 40x40 status icons and VGA image files.
        If b.WorkingArea.Height > 700 Then
            iOffset = 55 'need more for VGA
            PanelMargin = 7
            picLogin.Size = New Size(40, 40)
            picCalllog.Size = New Size(40, 40)
            picBalance.Size = New Size(40, 40)
            picVoiceMesg.Size = New Size(40, 40)
            picCallForward.Size = New Size(40, 40)

            picCalllog.Image = New Bitmap(sAppPath & "/Images/list_calllog_vga.png")
            picVoiceMesg.Image = New Bitmap(sAppPath & "/Images/list_sms_vga.png")
        End If

        ' The form height is the working area minus the offset. For example, a 588 px working area
        ' with the default offset of 26 gives a 562 px form.
        Dim iHeight As Int32 = (b.WorkingArea.Height - iOffset)

        Me.Height = iHeight

        ' The bottom bar is pinned to the form's bottom. The navigation icons then run left to
        ' right 5 px apart, each bottom-aligned PanelMargin px above the bar's bottom.
        PictureBox1.Location = New Point(0, iHeight - PictureBox1.Height)
        picHome.Location = New Point(4, PictureBox1.Bottom - picHome.Height - PanelMargin)
        picBuddies.Location = New Point(picHome.Right + 5, PictureBox1.Bottom - picBuddies.Height - PanelMargin)
        picServices.Location = New Point(picBuddies.Right + 5, PictureBox1.Bottom - picServices.Height - PanelMargin)
        picSettings.Location = New Point(picServices.Right + 5, PictureBox1.Bottom - picSettings.Height - PanelMargin)
        picChat.Location = New Point(picSettings.Right + 5, PictureBox1.Bottom - picChat.Height - PanelMargin)
        ' Panel2 sits directly above the bottom bar at full screen width, and pnlHome is stretched
        ' down to meet it.
        Panel2.Location = New Point(0, PictureBox1.Top - Panel2.Height)
        Panel2.Width = b.WorkingArea.Width

        pnlHome.Height = Panel2.Top - pnlHome.Top
        picadver.Top = ((Panel2.ClientRectangle.Height / 2) - (picadver.Height / 2))
        picadver.Left = ((Panel2.ClientRectangle.Width / 2) - (picadver.Width / 2))

        Me.Text = BrandName & " Home"

    End Sub

    ''' <summary>
    ''' Handles taps on the panel and its two labels. Like picCalllog_Click, it creates a new call
    ''' log form each time.
    ''' </summary>
    Private Sub pnlCallLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlCallLog.Click, lblCallLog.Click, lblCallLogText.Click
        _fCallLog = New frmCallLog
        _fCallLog.Show()
    End Sub

    Private Sub pnlVoicemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlVoicemail.Click, lblSendSMS.Click
        Cursor.Current = Cursors.WaitCursor
        _fSMS = New frmSMS
        _fSMS.Show()
    End Sub

    ''' <summary>
    ''' Opens the banner's ImageClick value in IExplore.exe, but only after AdInfoTimer_Tick has
    ''' made the banner visible.
    ''' </summary>
    Private Sub picadver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picadver.Click
        If InitialBanner.IsVisible Then
            System.Diagnostics.Process.Start("IExplore.exe", InitialBanner.ImageClick)
        End If
    End Sub

    Private Sub picServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picServices.Click
        If _fServices Is Nothing Then
            _fServices = New frmServices
            _fServices.Show()
        Else
            _fServices.Show()
            _fServices.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Creates the settings form if needed, then calls SettingsCallforward_Click before Show, so
    ''' the form opens on its call forwarding action.
    ''' </summary>
    Private Sub pnlCallForward_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlCallForward.Click, lblCallForwardText.Click, lblCallForward.Click
        Cursor.Current = Cursors.WaitCursor
        If _fSettings Is Nothing Then _fSettings = New frmSettings
        _fSettings.SettingsCallforward_Click()
        _fSettings.Show()
    End Sub

End Class
