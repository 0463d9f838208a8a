''' <summary>
''' Sign-in form that refills its fields from global settings each time it is activated, builds its
''' two gradient buttons in code, and on sign-in posts the trimmed id and password to the server's
''' sign-in script. The reply is split on "|" and must have exactly two parts: a numeric code after
''' "=" and an error text after "="; a code of 0 means success. On success it creates the home form
''' in _fHome, saves the login settings, deletes the update and first marker files, starts the home
''' form's timers and calls Register when connected. Closing either ends the whole application or
''' only hides the form, depending on isOnlyLoginform.
''' </summary>
Public Class frmLogin

#Region "    Variables"

    Public Event ResizeBegin As EventHandler
    Public Event ResizeEnd As EventHandler

    ''' <summary>
    ''' Created and added to Panel2 in the constructor rather than by the designer, so both fields
    ''' stay Nothing until New has run.
    ''' </summary>
    Private gfButtonLogin As GradientFilledButton = Nothing
    Private gfButtonNewUser As GradientFilledButton = Nothing

#End Region

#Region "    Methods"

    ''' <summary>
    ''' This runs on every activation, so the fields are reloaded from the globals each time the
    ''' form comes to the front, replacing whatever text they held.
    ''' </summary>
    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtLoginId.Focus()
        txtLoginId.Text = gUserName
        txtPassword.Text = gPassword
        chkAutoLogin.Checked = gAutoLogin
        chkAutoStart.Checked = gAutoStartApplication

    End Sub

    Private Sub frmLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' When this is the only form, closing it ends the program: the form is hidden, the hook is
        ' removed, the line monitor and the rest shut down, and then Application.Exit runs.
        If isOnlyLoginform Then
            Me.Hide()

            CloseHook()

            m_LineMonitor.ShutDown()
            ShutDown()
            Application.Exit()

        Else

            Me.Hide()
            'Cancel Closing form. Otherwise the Instance()( it is Static variable in other Form) of Form is got Disposed.
            e.Cancel = True

        End If

    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        ' Adds any initialization after the InitializeComponent() call.
        InitializeComponent()

        Me.Text = BrandName & " Sign-in"

        ' Panel2 is pinned to the top-left corner, and the buttons below are centred on its own
        ' client width.
        Panel2.Left = 0
        Panel2.Top = 0

        gfButtonLogin = New GradientFilledButton()
        gfButtonLogin.Size = New Size(120, 30)
        ' Sizes grow only when a multiplier is above 1, so the 120x30 base is kept at 1 or below;
        ' a multiplier of 2 gives a 240-pixel-wide button.
        If GetSizeMultiplier_X() > 1 Then
            gfButtonLogin.Width = gfButtonLogin.Width * GetSizeMultiplier_X()
        End If
        If GetSizeMultiplier_Y() > 1 Then
            gfButtonLogin.Height = gfButtonLogin.Height * GetSizeMultiplier_Y
        End If
        ' The button is centred in Panel2 and placed three pixels under the auto-start check box;
        ' a 240-wide panel and a 120-wide button put Left at 60.
        gfButtonLogin.Location = New Point((Panel2.ClientRectangle.Width - gfButtonLogin.Width) / 2, chkAutoStart.Bottom + 3)
        gfButtonLogin.Name = "gfButtonLogin"
        gfButtonLogin.TabIndex = 3
        gfButtonLogin.Text = "Sign-In"
        gfButtonLogin.ForeColor = Color.White
        gfButtonLogin.Font = New Font("Tahoma", 13.0!, FontStyle.Bold)
        AddHandler gfButtonLogin.Click, AddressOf Login_Click
        gfButtonLogin.StartColor = Color.LightGray
        gfButtonLogin.EndColor = Color.DimGray
        gfButtonLogin.FillDirection = GradientFill.FillDirection.TopToBottom

        Panel2.Controls.Add(gfButtonLogin)


        gfButtonNewUser = New GradientFilledButton()
        gfButtonNewUser.Size = New Size(180, 30)
        If GetSizeMultiplier_X() > 1 Then
            gfButtonNewUser.Width = gfButtonNewUser.Width * GetSizeMultiplier_X()
        End If
        If GetSizeMultiplier_Y() > 1 Then
            gfButtonNewUser.Height = gfButtonNewUser.Height * GetSizeMultiplier_Y
        End If
        ' This is stacked three pixels under the sign-in button, so it must come after that
        ' button's size and location are final.
        gfButtonNewUser.Location = New Point((Panel2.ClientRectangle.Width - gfButtonNewUser.Width) / 2, gfButtonLogin.Bottom + 3)
        gfButtonNewUser.Name = "gfButtonNewUser"
        gfButtonNewUser.TabIndex = 4
        gfButtonNewUser.Text = "New User Sign Up"
        gfButtonNewUser.ForeColor = Color.White
        gfButtonNewUser.Font = New Font("Tahoma", 13.0!, FontStyle.Bold)
        gfButtonNewUser.StartColor = Color.LightGray
        AddHandler gfButtonNewUser.Click, AddressOf NewUser_Click
        gfButtonNewUser.EndColor = Color.DimGray
        gfButtonNewUser.FillDirection = GradientFill.FillDirection.TopToBottom

        Panel2.Controls.Add(gfButtonNewUser)

        ' Panel2 grows to end 20 pixels below the last button.
        Panel2.Height = gfButtonNewUser.Bottom + 20


    End Sub


    Private Sub Login_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        LogDebugT("Login_Click() START")

        ' The globals are set before validation, so a rejected attempt still leaves the typed
        ' values in them and Activated shows them again.
        gUserName = Trim(txtLoginId.Text)
        gPassword = Trim(txtPassword.Text)
        gAutoLogin = chkAutoLogin.Checked
        gAutoStartApplication = chkAutoStart.Checked

        If InputPanel1.Enabled = True Then
            InputPanel1.Enabled = False
        End If


        ' Checks run in order: empty id, id rejected by CheckLoginId, then empty password, and
        ' only the first failure is reported.
        If (Trim(txtLoginId.Text) = "") Then
            MessageBox.Show("Invalid Login Id.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            txtLoginId.Text = ""
            txtLoginId.Focus()
        ElseIf CheckLoginId(Trim(txtLoginId.Text)) = False Then
            MessageBox.Show("Invalid Login Id.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            txtLoginId.Focus()
        ElseIf (Trim(txtPassword.Text) = "") Then
            MessageBox.Show("Invalid password.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            txtPassword.Text = ""
            txtPassword.Focus()
        Else
            Cursor.Current = Cursors.WaitCursor

            ''Send Request
            ''send and get responce
            Dim value As Integer
            Dim responseText As String
            Dim responseArray As String()

            Dim responseError As String


            ' Both values are trimmed and URL-escaped, so an id of "a b" and a password of x give
            ' the body id=a%20b&pw=x.
            Dim requestString As String = "id=" & Uri.EscapeDataString(Trim(txtLoginId.Text))
            requestString = requestString & "&pw=" & Uri.EscapeDataString(Trim(txtPassword.Text))

            Dim webRequestUrl As String

            webRequestUrl = ServerBase & "/secureapi/signin/signin.php"

            ''send and get responce
            responseText = PostWebData(webRequestUrl, requestString)
            ' A reply of exactly ERR=Exception gets one more attempt with the same body, and the
            ' second reply is used whatever it holds.
            If responseText = "ERR=Exception" Then
                responseText = PostWebData(webRequestUrl, requestString)
            End If

            ' A reply such as ERR=0|ERRORTEXT=ok splits into two parts, and any other count is
            ' reported as a failed check.
            responseArray = Split(responseText, "|")

            'show err message
            If responseArray.Length = 2 Then
                ' get only values: responseArray(0) = "ERR=1000".. etc
                Dim ind As Integer = -1
                ' Text after the first "=" goes through CInt, so ERR=1000 gives 1000. Without "=",
                ' IndexOf returns -1, ind becomes 0 and the whole part is converted, and CInt
                ' throws on non-numeric text.
                ind = responseArray(0).IndexOf("=") + 1
                value =
                       CInt(responseArray(0).Substring(ind, responseArray(0).Length - ind))

                '' responseArray(1) = "ERRORTEXT=no authority"
                ind = responseArray(1).IndexOf("=") + 1
                responseError =
                       responseArray(1).Substring(ind, responseArray(1).Length - ind)
            Else
                '' value error :(
                MessageBox.Show("Problem checking login details.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Cursor.Current = Cursors.Default
                Return
            End If

            ' Any nonzero code shows the server's error text and leaves this form open.
            If value <> 0 Then
                MessageBox.Show(responseError, gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Cursor.Current = Cursors.Default
                Return
            End If

            ' The home form is created only after a successful reply and is stored in _fHome
            ' before LoadLastCalls and Register run.
            _fHome = New frmHome

            _fHome.lblRegStatus.Text = "Checking Net..."


            LoadLastCalls()

            ' The check box states are passed through CInt of a Boolean, so checked becomes -1 and
            ' unchecked becomes 0.
            SetUserLoginInfo(gUserName, gPassword, CInt(gAutoLogin), CInt(gAutoStartApplication))

            ' Both marker files in the application folder are removed once a sign-in succeeds.
            If System.IO.File.Exists(sAppPath & "\update") Then
                System.IO.File.Delete(sAppPath & "\update")
            End If

            If System.IO.File.Exists(sAppPath & "\first") Then
                System.IO.File.Delete(sAppPath & "\first")
            End If

            ' From here on, the home form's connection timer fires every 2000 ms.
            _fHome.ConnectionTimer.Interval = 2000
            _fHome.ConnectionTimer.Enabled = True

            If IsConnected() Then
                LogDebugT("Login_Click() : call Register()")
                Register()
            End If

            _fHome.Show()
            _fHome.Refresh()
            ' The version timer is started at 5000 ms only for a manual sign-in, and only if it is
            ' not already running.
            If gAutoLogin = False And _fHome.VersionInfoTimer.Enabled = False Then
                _fHome.VersionInfoTimer.Interval = 5000
                _fHome.VersionInfoTimer.Enabled = True
            End If
            Cursor.Current = Cursors.Default
        End If

        LogDebugT("Login_Click() END")

    End Sub

    Private Sub Label4_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles Label4.ParentChanged

    End Sub

    Private Sub Label1_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles Label1.ParentChanged

    End Sub

    Private Sub NewUser_Click(ByVal sender As Object, ByVal e As EventArgs)
        'Register as a new user
        Dim url As String = "https://www.dialer-portal.example/unified/wap/register.php"
        ' The sign-up page opens in Internet Explorer as a separate process, and this handler does
        ' not wait for it.
        Process.Start("IExplore.exe", url)


    End Sub

#End Region
End Class
