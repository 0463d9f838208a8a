Imports System.ComponentModel
Imports OpenNETCF.Windows.Forms
Imports System.Data.SqlServerCe

Public Class frmSettings

    ''' <summary>
    ''' Holds the table set last loaded by Fillcombo. Each Fillcombo call replaces it, so
    ''' SettingsCall_Click binds one combo box to the "Data" table before loading the list for the
    ''' next one; each bound box keeps its own table.
    ''' </summary>
    Private dsCombo As DataSet
    ''' <summary>
    ''' Backs ListBoxCalls. ProcessCallData replaces it with one entry per call record, and
    ''' ListBoxCalls_DrawItem reads it by item index, so its length must match the list's item
    ''' count.
    ''' </summary>
    Private arrCDR(10) As CDR
    ''' <summary>
    ''' Scratch values set for each row drawn in ListBoxCalls_DrawItem; they hold nothing between
    ''' draws.
    ''' </summary>
    Private m_CalledName As String = ""
    Private m_CallDetail As String = ""
    Private m_itemTitleFont As Font = New Font(FontUsed, 12, FontStyle.Bold)
    Private m_CallItemTitleFont As Font = New Font(FontUsed, 10, FontStyle.Bold)
    Private m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    Private m_itemDetailFont As Font = New Font(FontUsed, 8, FontStyle.Regular)
    Private m_itemDetailBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    ''' <summary>
    ''' Measured only once, on the first item drawn by either list box (zero counts as not yet
    ''' measured). Both draw handlers share it, so the font used by whichever list draws first sets
    ''' the offset of the detail line in the call list.
    ''' </summary>
    Private m_TitleHeight As Integer = 0

    ''' <summary>
    ''' The order of these labels is the contract between frmSettings_Load, ListBoxOptions_DrawItem
    ''' (which reads the label by item index) and ListBoxOptions_MouseUp (which dispatches on index
    ''' 0 to 9).
    ''' </summary>
    Private SettingOptions() As String
    ''' <summary>
    ''' Steps back one level. Every sub-screen sets its own title, so the title records which screen
    ''' is showing: on the option list itself the form is hidden, and on a sub-screen the tab icons,
    ''' main title and option list come back.
    ''' </summary>
    Public Sub QuitSettings()

        ' All sub-panels are hidden whichever one was open, so the next screen starts from a known
        ' state.
        pnlSettingsSignIn.Visible = False
        pnlSettingsCall.Visible = False
        pnlCallForward.Visible = False
        pnlViewCallHistory.Visible = False
        pnlAbout.Visible = False
        'Adding 2 tabs
        pnlRecharge.Visible = False
        pnlFundTransfer.Visible = False
        If (Me.Text = BrandName & " Settings") Then
            _fSettings.Hide()
        Else
            ShowTabIcons(True)
            Me.Text = BrandName & " Settings"
        End If
        pnlSettingOptions.Visible = True

    End Sub

    ''' <summary>
    ''' Loads the Text/Value pairs of one U_MetaData type into dsCombo's "Data" table, sorted by
    ''' Text. On any failure the table still exists but is empty, so callers can check Rows.Count
    ''' without a null check.
    ''' </summary>
    Public Sub Fillcombo(ByVal Type As String)
        Dim scmd As SqlCeCommand = Nothing
        Dim sp As New SqlCeConnection(ConnectionString)
        Dim da As SqlCeDataAdapter
        Dim sCriteria As String = ""

        Dim sSql As String = "Select Text,Value From U_MetaData Where Type = @Type"
        ' For type "AP" the 'Auto' row is left out, so it never appears in the audio protocol
        ' list.
        If (Type = "AP") Then
            sSql = sSql & " And Text <> 'Auto'"
        End If
        sSql = sSql & " Order By Text"
        Try
            scmd = New SqlCeCommand(sSql, sp)
            ' The type goes in as a parameter rather than as text in the query, so quotes in it
            ' cannot change the statement.
            scmd.Parameters.AddWithValue("@Type", Type)
            da = New SqlCeDataAdapter(scmd)
            scmd.CommandType = CommandType.Text
            dsCombo = New DataSet
            scmd.Connection.Open()
            da.Fill(dsCombo, "Data")
        Catch ex As Exception
            ErrorLog.Append(ex.Message, ex.StackTrace)
            ' The callers read the "Data" table, so a failed fill leaves it empty.
            dsCombo = New DataSet
            dsCombo.Tables.Add("Data")
        Finally
            scmd.Dispose()
            sp.Close()
        End Try

        Exit Sub

    End Sub
    ''' <summary>
    ''' Saves the four combo choices and the history size to U_Settings. The matching globals are
    ''' updated only after the Update succeeds, so the stored settings and the ones in use stay in
    ''' step.
    ''' </summary>
    Private Sub gfbSaveSettingsCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbSaveSettingsCall.Click
        Cursor.Current = Cursors.WaitCursor
        Dim iCallHisSize As Integer = 0
        Dim sCallHisSize As String
        ' An empty box or text that CInt cannot convert both save 0. For example, "25" saves 25,
        ' while "" and "abc" save 0.
        If (txtCallHisSize.Text = "") Then
            sCallHisSize = "0"
        Else
            Try
                sCallHisSize = txtCallHisSize.Text
                iCallHisSize = CInt(txtCallHisSize.Text)
            Catch ex As Exception
                sCallHisSize = "0"
            End Try

        End If

        Dim scmd As SqlCeCommand
        Dim sp As New SqlCeConnection(ConnectionString)
        ' The statement has no Where clause, so every row of U_Settings receives the same values.
        Dim sSql As String = "Update U_Settings Set "
        sSql = sSql & "AudioProtocol= @AudioProtocol,"
        sSql = sSql & "CallbackType= @CallbackType,"
        sSql = sSql & "CallIntercept= @CallIntercept,"
        sSql = sSql & "RouteSelection= @RouteSelection,"
        sSql = sSql & "CallHistorySize= @CallHistorySize"

        Dim i As Integer
        Try
            sp.Open()
            scmd = New SqlCeCommand(sSql, sp)
            scmd.CommandType = CommandType.Text
            ' A combo with no selection, such as one hidden because its list came back empty,
            ' keeps the current global value instead of writing Nothing. The stored string is the
            ' row's display Text, not its Value column.
            scmd.Parameters.AddWithValue("@AudioProtocol", If(cmbAudioProtocol.SelectedItem Is Nothing, gAudioProtocol, CType(cmbAudioProtocol.SelectedItem, DataRowView)("Text").ToString))
            scmd.Parameters.AddWithValue("@CallbackType", If(cmbCallbackType.SelectedItem Is Nothing, gCallbackType, CType(cmbCallbackType.SelectedItem, DataRowView)("Text").ToString))
            scmd.Parameters.AddWithValue("@CallIntercept", If(cmbCallIntercept.SelectedItem Is Nothing, gCallIntercept, CType(cmbCallIntercept.SelectedItem, DataRowView)("Text").ToString))
            scmd.Parameters.AddWithValue("@RouteSelection", If(cmbRouteSelection.SelectedItem Is Nothing, gRouteSelection, CType(cmbRouteSelection.SelectedItem, DataRowView)("Text").ToString))
            scmd.Parameters.AddWithValue("@CallHistorySize", CInt(sCallHisSize))
            i = scmd.ExecuteNonQuery
        Catch ex As Exception
            ErrorLog.Append(ex.Message, ex.StackTrace)
            ' Nothing was saved, so the settings in use stay as they were and the screen stays.
            Cursor.Current = Cursors.Default
            MessageBox.Show("Settings could not be saved.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        Finally
            sp.Close()
        End Try

        ' The same fallback as the parameters is applied again, so each global equals what was
        ' just written.
        gAudioProtocol = If(cmbAudioProtocol.SelectedItem Is Nothing, gAudioProtocol, CType(cmbAudioProtocol.SelectedItem, DataRowView)("Text").ToString)
        gCallbackType = If(cmbCallbackType.SelectedItem Is Nothing, gCallbackType, CType(cmbCallbackType.SelectedItem, DataRowView)("Text").ToString)
        gCallIntercept = If(cmbCallIntercept.SelectedItem Is Nothing, gCallIntercept, CType(cmbCallIntercept.SelectedItem, DataRowView)("Text").ToString)
        gRouteSelection = If(cmbRouteSelection.SelectedItem Is Nothing, gRouteSelection, CType(cmbRouteSelection.SelectedItem, DataRowView)("Text").ToString)
        gCallHistorySize = CInt(sCallHisSize)

        ' Returns to the option list because the title is still the call settings title at this
        ' point.
        QuitSettings()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks, in order, that the login id is not blank, that CheckLoginId accepts it, and that the
    ''' password is not blank. Each failure shows a message and moves focus to the field at fault.
    ''' </summary>
    Private Sub gfbSaveSettingsLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbSaveSettingsLogin.Click
        If (Trim(txtLoginId.Text) = "") Then
            MessageBox.Show("Invalid Login Id.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' A blank id is cleared, but an id rejected by CheckLoginId is left in the box for
            ' editing.
            txtLoginId.Text = ""
            txtLoginId.Focus()
        Else
            If (Not CheckLoginId(Trim(txtLoginId.Text))) Then
                MessageBox.Show("Invalid Login Id.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txtLoginId.Focus()
                Exit Sub
            End If
            If (Trim(txtPassword.Text) = "") Then
                MessageBox.Show("Invalid password.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txtPassword.Text = ""
                txtPassword.Focus()
            Else
                ' Marks the user as not registered before storing the new credentials, so options
                ' 1 to 5 stay unavailable until Register sets the flag again.
                IsUserRegistered = False
                gUserName = txtLoginId.Text
                gPassword = txtPassword.Text
                gAutoLogin = chkAutoLogin.Checked
                gAutoStartApplication = chkAutoStart.Checked

                ' The values are persisted through SetUserLoginInfo before Register runs, so
                ' Register reads the new credentials.
                SetUserLoginInfo(gUserName, gPassword, gAutoLogin, gAutoStartApplication)

                LogDebugT("gfbSaveSettingsLogin_Click() : call Register()")
                Register()
                ' Close does not close the form: the Closing handler cancels it and calls
                ' QuitSettings, which returns to the option list.
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancelling every close keeps the single shared instance alive. Closing from a sub-screen
    ''' goes back to the option list, and closing from the list hides the form.
    ''' </summary>
    Private Sub frmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        QuitSettings()
        e.Cancel = True

    End Sub

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Cleared whenever the form loads.
        isOnlyUpdateForm = False

        picChat.Visible = False
        ' Index order here must match the Select Case in ListBoxOptions_MouseUp.
        SettingOptions = {"Sign-in settings", "Call settings", "Call forward", "View call history", "Transfer Funds", "Recharge", "Software update", "Go to My S-Elrevik", "Help", "About"}

        ListBoxOptions.Items.Clear()
        ListBoxOptions.DataSource = SettingOptions
        ListBoxOptions.Visible = True
        ' Starting with no selection means nothing is highlighted, and a tap on the first row
        ' still changes the selection.
        ListBoxOptions.SelectedIndex = -1
        gfbSaveSettingsCall.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbSaveSettingsLogin.FillDirection = GradientFill.FillDirection.TopToBottom

        gfbFundTransfer.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbSaveCallForward.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbRecharge.FillDirection = GradientFill.FillDirection.TopToBottom

    End Sub

    ''' <summary>
    ''' Runs a two-step exchange with the server. The first request returns a "name=value" line
    ''' whose value is hashed with the user name and password; the second request sends that hash
    ''' along with the forward number and on/off flag. Whatever the outcome, a message is shown and
    ''' the form is hidden.
    ''' </summary>
    Private Sub gfbSaveCallforward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbSaveCallForward.Click

        IsUsedCallForward = True
        Dim CallFNumber As String = ""
        Dim CallFResult As String = ""
        Dim sUrl As String = ""
        Dim sCallForward As String = ""
        Dim sTemp As String = ""
        Dim sMd5 As String = ""
        Dim arrString() As String
        Dim sOn As String = ""
        Dim sData As String = ""
        Cursor.Current = Cursors.WaitCursor
        ' When the box is unchecked, the stored number is sent with on=0, so turning forwarding
        ' off leaves the saved number in place.
        If (chkCallForward.Checked) Then
            sOn = "1"
            sCallForward = Trim(txtCallforward.Text)
            sData = "Call forward is 'ON'"
        Else
            sOn = "0"
            sCallForward = gCallForward
            sData = "Call forward is 'OFF'"
        End If
        CallFNumber = GetWebData(URLCallForwardRandom & "?talkname=" & Uri.EscapeDataString(gUserName))
        ' Line breaks are removed so that the value after "=" can be compared and hashed without a
        ' trailing CR or LF.
        CallFNumber = Replace(CallFNumber, vbCr, "")
        CallFNumber = Replace(CallFNumber, vbLf, "")

        ' Only a reply that holds an "=" can carry the value; otherwise arrString(1) would not
        ' exist. With the reply "key=abc", "abc" is appended to user name and password before
        ' hashing.
        If (CallFNumber <> "" And CallFNumber <> "ERROR" AndAlso InStr(CallFNumber, "=") > 0) Then
            arrString = Split(CallFNumber, "=", -1, CompareMethod.Binary)
            sTemp = gUserName & gPassword & arrString(1)
            sMd5 = getMd5Hash(sTemp)

            sUrl = URLCallForward & "?talkname=" & Uri.EscapeDataString(gUserName) & "&number=" & Uri.EscapeDataString(sCallForward) & "&on=" & sOn & "&autosignin=" & sMd5 & "&to=3600"

            CallFResult = GetWebData(sUrl)

            If (CallFResult <> "" And CallFResult <> "ERROR") Then
                'Removing vbcr or vblf in CallFResult
                CallFResult = Replace(CallFResult, vbCr, "")
                CallFResult = Replace(CallFResult, vbLf, "")

                ' A code of 0 counts as success and keeps the "ON"/"OFF" message set above. Any
                ' other number maps to a text, and a non-numeric or unlisted code gives "Undefined
                ' Error". For example, "RESULT=19" gives "Call forward services not found".
                Dim sResultCode As String = ResponseField(CallFResult)
                If (Not IsNumeric(sResultCode) OrElse CDbl(sResultCode) <> 0) Then
                    Select Case sResultCode
                        Case "1"
                            sData = "User not found"
                        Case "2"
                            sData = "Invalid password"
                        Case "3"
                            sData = "Md5 vercode error"
                        Case "5"
                            sData = "Invalid parameters"
                        Case "7"
                            sData = "Invalid user ID"
                        Case "19"
                            sData = "Call forward services not found"
                        Case "21"
                            sData = "Account does not exist"
                        Case "600"
                            sData = "Internal database error"
                        Case "601"
                            sData = "Can not connect server"
                        Case Else
                            sData = "Undefined Error"
                    End Select
                End If

            Else

                sData = "Undefined Error"
            End If
        Else

            sData = "Undefined Error"

        End If
        Cursor.Current = Cursors.Default

        ' The same success test is repeated here because CallFResult stays empty when the first
        ' request failed. Only a zero code starts the home form's RegTimer, one second out.
        If ((CallFResult <> "" And CallFResult <> "ERROR") AndAlso IsNumeric(ResponseField(CallFResult)) AndAlso CDbl(ResponseField(CallFResult)) = 0) Then
            LogDebugT("gfbSaveCallforward_Click(), start RegTimer")
            _fHome.RegTimer.Interval = 1000
            _fHome.RegTimer.Enabled = True
        End If

        MessageBox.Show(sData, gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

        QuitSettings()
        _fSettings.Hide()

    End Sub

    ''' <summary>
    ''' Returns the text between the first and second "=", or "" when there is no "=". For example,
    ''' "RESULT=0" gives "0", "a=b=c" gives "b", and "OK" gives "".
    ''' </summary>
    Private Function ResponseField(ByVal sResponse As String) As String
        Dim arrFields() As String = Split(sResponse, "=", -1, CompareMethod.Binary)
        If (UBound(arrFields) >= 1) Then
            Return arrFields(1)
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Turns the call history reply into CDR entries and binds them to ListBoxCalls. Records are
    ''' separated by "&lt;br/&gt;", and within a record the first "|" field is the called number and
    ''' the second the detail.
    ''' </summary>
    Public Sub ProcessCallData(ByVal sData As String)
        Dim i As Integer
        ' The HTML wrapper is removed first so that it does not end up in the first or last
        ' record.
        sData = Replace(sData, "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.0 Transitional//EN'><html>", "")
        sData = Replace(sData, "</html>", "")

        Dim arrString(), arrTemp() As String
        arrString = Split(sData, "<br/>", -1, CompareMethod.Binary)
        ' UBound is one less than the number of pieces, so the piece after the last "<br/>" is
        ' never turned into a record. For example, "a|x<br/>b|y<br/>" splits into three pieces,
        ' UBound is 2, and two records are built.
        Dim dataLength As Integer = UBound(arrString, 1)

        ReDim arrCDR(dataLength - 1)

        For i = 0 To dataLength - 1
            arrTemp = Split(arrString(i), "|", -1, CompareMethod.Binary)
            ' A record with no "|" gets an empty detail instead of failing on a missing index.
            arrCDR(i) = New CDR(i, arrTemp(0), If(UBound(arrTemp) >= 1, arrTemp(1), ""))
        Next

        ' Items are cleared and the selection reset so that nothing stays highlighted from the
        ' previous list.
        ListBoxCalls.Items.Clear()
        ListBoxCalls.DataSource = arrCDR
        ListBoxCalls.DisplayMember = "CalledNumber"
        ListBoxCalls.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Fills the sign-in fields from the current globals, so cancelling leaves them unchanged.
    ''' </summary>
    Public Sub SettingsLogin_Click()

        ShowTabIcons(False)
        pnlSettingOptions.Visible = False
        pnlSettingsSignIn.Visible = True
        Me.Text = BrandName & " Sign in settings"

        txtLoginId.Text = gUserName
        txtPassword.Text = gPassword
        chkAutoLogin.Checked = gAutoLogin
        chkAutoStart.Checked = gAutoStartApplication

        gfbSaveSettingsLogin.Visible = True

        Exit Sub
    End Sub

    ''' <summary>
    ''' Loads the four option lists (AP, CBT, CIT, RS) one after another and preselects the saved
    ''' value in each. An empty list hides its combo, and saving then keeps that setting's current
    ''' value.
    ''' </summary>
    Public Sub SettingsCall_Click()


        ShowTabIcons(False)
        Cursor.Current = Cursors.WaitCursor

        pnlSettingOptions.Visible = False
        pnlSettingsCall.Visible = True
        Me.Text = BrandName & " Call settings"

        ' dsCombo is replaced by each Fillcombo call, so each combo must be bound before the next
        ' call.
        Fillcombo("AP")
        If (dsCombo.Tables("Data").Rows.Count <> 0) Then
            Dim foundRows() As DataRow
            Dim foundrow As Integer


            With cmbAudioProtocol
                ' Clearing DataSource first detaches the table from the previous visit before the
                ' new one is bound.
                .DataSource = Nothing
                .DataSource = dsCombo.Tables("Data")
                .DisplayMember = "Text"
                .ValueMember = "Value"
                ' Finds the row whose Text equals the saved value; on no match the combo keeps its
                ' default selection.
                foundRows = dsCombo.Tables("Data").Select("[Text] ='" & gAudioProtocol & "'")

                'If there were any matching rows
                If foundRows.Length <> 0 Then
                    'Get the index of the first
                    'matching row
                    foundrow = dsCombo.Tables("Data").Rows.IndexOf(foundRows(0))

                    If Not foundrow = -1 Then
                        ' The row index is used as a view index; the table's default view has no
                        ' sort or filter here, so both orders match.
                        .SelectedItem = dsCombo.Tables("Data").DefaultView.Item(foundrow)
                    End If
                End If
            End With
        Else
            cmbAudioProtocol.Visible = False
        End If


        ' The same binding and preselection steps as above, for the callback type list.
        Fillcombo("CBT")

        If (dsCombo.Tables("Data").Rows.Count <> 0) Then
            Dim foundRows() As DataRow
            Dim foundrow As Integer
            With cmbCallbackType
                .DataSource = Nothing
                .DataSource = dsCombo.Tables("Data")
                .DisplayMember = "Text"
                .ValueMember = "Value"
                foundRows = dsCombo.Tables("Data").Select("[Text] ='" & gCallbackType & "'")

                'If there were any matching rows
                If foundRows.Length <> 0 Then
                    'Get the index of the first
                    'matching row
                    foundrow = dsCombo.Tables("Data").Rows.IndexOf(foundRows(0))

                    If Not foundrow = -1 Then
                        .SelectedItem = dsCombo.Tables("Data").DefaultView.Item(foundrow)
                    End If
                End If
            End With
        Else
            cmbCallbackType.Visible = False
        End If

        ' The same steps for the call intercept list.
        Fillcombo("CIT")
        If (dsCombo.Tables("Data").Rows.Count <> 0) Then
            Dim foundRows() As DataRow
            Dim foundrow As Integer
            With cmbCallIntercept
                .DataSource = Nothing
                .DataSource = dsCombo.Tables("Data")
                .DisplayMember = "Text"
                .ValueMember = "Value"
                foundRows = dsCombo.Tables("Data").Select("[Text] ='" & gCallIntercept & "'")

                'If there were any matching rows
                If foundRows.Length <> 0 Then
                    'Get the index of the first
                    'matching row
                    foundrow = dsCombo.Tables("Data").Rows.IndexOf(foundRows(0))

                    If Not foundrow = -1 Then
                        .SelectedItem = dsCombo.Tables("Data").DefaultView.Item(foundrow)
                    End If
                End If
            End With
        Else
            cmbCallIntercept.Visible = False
        End If


        ' The same steps for the route selection list.
        Fillcombo("RS")
        If (dsCombo.Tables("Data").Rows.Count <> 0) Then
            Dim foundRows() As DataRow
            Dim foundrow As Integer
            With cmbRouteSelection
                .DataSource = Nothing
                .DataSource = dsCombo.Tables("Data")
                .DisplayMember = "Text"
                .ValueMember = "Value"
                foundRows = dsCombo.Tables("Data").Select("[Text] ='" & gRouteSelection & "'")

                'If there were any matching rows
                If foundRows.Length <> 0 Then
                    'Get the index of the first
                    'matching row
                    foundrow = dsCombo.Tables("Data").Rows.IndexOf(foundRows(0))

                    If Not foundrow = -1 Then
                        .SelectedItem = dsCombo.Tables("Data").DefaultView.Item(foundrow)
                    End If
                End If
            End With
        Else
            cmbRouteSelection.Visible = False
        End If

        txtCallHisSize.Text = CStr(gCallHistorySize)


        gfbSaveSettingsCall.Visible = True

        Cursor.Current = Cursors.Default

    End Sub


    Public Sub SettingsCallforward_Click()

        ShowTabIcons(False)

        pnlSettingOptions.Visible = False
        pnlCallForward.Visible = True
        Me.Text = BrandName & " Call Forward"

        ' The check box starts ticked exactly when a forward number is stored.
        txtCallforward.Text = gCallForward
        If (gCallForward <> "") Then
            chkCallForward.Checked = True
        Else
            chkCallForward.Checked = False
        End If

        gfbSaveCallForward.Visible = True
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Fetches the last gCallHistorySize call records for the user. An empty reply or "ERROR" shows
    ''' a message in place of the list.
    ''' </summary>
    Public Sub CallHistory_Click()

        ShowTabIcons(False)
        Dim sResponse As String = ""
        Cursor.Current = Cursors.WaitCursor

        pnlSettingOptions.Visible = False
        pnlViewCallHistory.Visible = True

        Dim sUrl As String = ""
        sUrl = URLCallHistory & "?account=" & Uri.EscapeDataString(gUserName) & "&nocdr=" & gCallHistorySize
        Me.Text = BrandName & " Call History"
        sResponse = GetWebData(sUrl)

        If (sResponse = "" Or sResponse = "ERROR") Then
            ListBoxCalls.Visible = False
            lblCallDetail.Text = "Server error. Try again."
        Else
            ListBoxCalls.Visible = True
            lblCallDetail.Text = ""
            ProcessCallData(sResponse)
        End If
        ' The label and the list are always shown opposite to each other: only one is visible at a
        ' time.
        lblCallDetail.Visible = Not ListBoxCalls.Visible

        Cursor.Current = Cursors.Default

    End Sub
    Public Sub SoftwareUpdate_Click()


    End Sub
    Public Sub About_Click()

        ShowTabIcons(False)

        pnlSettingOptions.Visible = False
        pnlAbout.Visible = True
        Me.Text = BrandName & " About"
        ' The version is shown with a fixed "(Beta)" suffix.
        lblAppVersion.Text = "Version " & CurrentAppVersion.ToString & "(Beta)"

    End Sub

    Public Sub Recharge_Click()

        ShowTabIcons(False)
        pnlSettingOptions.Visible = False
        pnlRecharge.Visible = True
        Me.Text = BrandName & " Recharge"

        ' The code and PIN boxes are cleared on every visit, so values from an earlier attempt are
        ' not shown again.
        txtRechargeCode.Text = ""
        txtRechargePin.Text = ""
        txtRechargeCode.Focus()

        gfbRecharge.Visible = True

    End Sub
    Public Sub FundTransfer_Click()

        ShowTabIcons(False)
        pnlSettingOptions.Visible = False
        pnlFundTransfer.Visible = True
        Me.Text = BrandName & " Transfer funds"

        txtAccountId.Text = ""
        txtFundAmount.Text = ""
        txtAccountId.Focus()

        gfbFundTransfer.Visible = True

    End Sub

    ''' <summary>
    ''' Posts the user name with the recharge code and PIN as a form-encoded body and shows the
    ''' server's reply text as it is. Only a reply that starts with "Recharge" counts as success.
    ''' </summary>
    Private Sub gfbRecharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbRecharge.Click

        Dim sRecharge As String
        Dim sResponse As String = ""
        Dim sData As String = ""
        sRecharge = ""
        sResponse = ""
        sData = ""

        If (Trim(txtRechargeCode.Text) = "") Then
            MessageBox.Show("Recharge code missing", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            txtRechargeCode.Focus()
            Exit Sub
        End If
        If (Trim(txtRechargePin.Text) = "") Then
            MessageBox.Show("Recharge PIN missing", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            txtRechargePin.Focus()
            Exit Sub
        End If

        sData = sData & "target_username=" & Uri.EscapeDataString(gUserName)
        sData = sData & "&source_account=" & Uri.EscapeDataString(Trim(txtRechargeCode.Text))
        sData = sData & "&source_pin=" & Uri.EscapeDataString(Trim(txtRechargePin.Text))

        sResponse = PostWebData(URLRecharge, sData)

        ' A reply of exactly "ERR=Exception" gets one retry with the same body; the second reply
        ' is used whatever it is.
        If (sResponse = "ERR=Exception") Then
            sResponse = PostWebData(URLRecharge, sData)
        End If

        If (sResponse <> "") Then
            sResponse = Replace(sResponse, vbCr, "")
            sResponse = Replace(sResponse, vbLf, "")
            sRecharge = sResponse
        Else
            sRecharge = "Error, please try again."
        End If
        Cursor.Current = Cursors.Default

        MessageBox.Show(sRecharge, gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

        ' On success the home form's RegTimer is started one second out and the screen returns to
        ' the option list. On failure the screen stays so the code can be corrected.
        If (sRecharge Like "Recharge*") Then
            LogDebugT("gfbRecharge_Click(), start RegTimer")
            IsRechargeSuccessful = True
            _fHome.RegTimer.Interval = 1000
            _fHome.RegTimer.Enabled = True

            QuitSettings()

        Else
            IsRechargeSuccessful = False
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Checks the account id and amount, then posts the target account, the user's own credentials
    ''' and the amount as the user typed it. The screen closes only on one exact success text.
    ''' </summary>
    Private Sub gfbFundTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbFundTransfer.Click

        IsUsedFundTransfer = True

        Dim sFund As String
        Dim sResponse As String = ""
        Dim sData As String = ""
        sFund = ""
        sResponse = ""
        sData = ""
        If (Trim(txtAccountId.Text) = "") Then
            MessageBox.Show("Account ID missing", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            txtAccountId.Focus()
            Exit Sub
        End If
        If (Trim(txtFundAmount.Text) = "") Then
            MessageBox.Show("Amount missing", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            txtFundAmount.Focus()
            Exit Sub
        End If

        Try
            ' The value is converted only to reject text that is not a number; the request sends
            ' the trimmed text, not the converted value.
            Dim dAmount As Double = CDbl(Trim(txtFundAmount.Text))
        Catch ex As Exception
            MessageBox.Show("Amount is invalid.", gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            txtFundAmount.Focus()
            Exit Sub
        End Try

        sData = sData & "target_username=" & Uri.EscapeDataString(Trim(txtAccountId.Text))
        sData = sData & "&source_username=" & Uri.EscapeDataString(gUserName)
        sData = sData & "&source_password=" & Uri.EscapeDataString(gPassword)
        sData = sData & "&amount=" & Uri.EscapeDataString(Trim(txtFundAmount.Text))

        sResponse = PostWebData(URLFundTransfer, sData)
        If (sResponse = "ERR=Exception") Then
            sResponse = PostWebData(URLFundTransfer, sData)
        End If

        If (sResponse <> "") Then
            sResponse = Replace(sResponse, vbCr, "")
            sResponse = Replace(sResponse, vbLf, "")
            sFund = sResponse
        Else
            sFund = "Error, please try again."
        End If

        ' The timer is started whatever the reply was, unlike in the recharge and call forward
        ' handlers.
        _fHome.RegTimer.Interval = 1000
        LogDebugT("gfbFundTransfer_Click(), start RegTimer")
        _fHome.RegTimer.Enabled = True

        Cursor.Current = Cursors.Default
        MessageBox.Show(sFund, gMessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

        ' This is an exact, case-sensitive comparison, so any other wording keeps the transfer
        ' screen open.
        If (sFund = "Fund transfer successfully.") Then
            QuitSettings()
        End If

    End Sub
    ''' <summary>
    ''' Shows or hides the tab bar. The chat icon is hidden in both cases.
    ''' </summary>
    Public Sub ShowTabIcons(ByVal bState As Boolean)
        picTabBg.Visible = bState
        picHome.Visible = bState
        picBuddies.Visible = bState
        picServices.Visible = bState
        picSettings.Visible = bState
        picChat.Visible = False
    End Sub

    Private Sub picHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHome.Click
        _fHome.Show()
    End Sub

    ''' <summary>
    ''' Draws one option row: the background shows whether the row is selected, then an icon whose
    ''' top-left pixel colour is keyed out as transparent, the label, and a separator through
    ''' DrawLine.
    ''' </summary>
    Private Sub ListBoxOptions_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxOptions.DrawItem
        Dim ip As New System.Drawing.Imaging.ImageAttributes()
        Dim itemRect As System.Drawing.Rectangle
        Dim xOffset As Integer = 3
        Dim yOffset As Integer = 3
        Dim ItemName As String = ""

        e.Graphics.SetClip(e.Bounds)
        If (ListBoxOptions.SelectedIndex = e.Index) Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If


        ' The label is read from SettingOptions by index, so the array and the bound list must
        ' stay in the same order.
        ItemName = Trim(SettingOptions(e.Index))


        ' Both images are loaded from disk on every draw and disposed at the end of it.
        Dim imgItem As New Bitmap(sAppPath + "/Images/list_settings" & sVGA & ".png")
        Dim picSeperatorLine As New Bitmap(sAppPath + "/Images/list_separator_line.png")

        Dim testPixel As Color = imgItem.GetPixel(0, 0)
        ip.SetColorKey(testPixel, testPixel)


        ' Comparing an Integer with Nothing compares it with 0, so the height is measured only on
        ' the first draw.
        If (m_TitleHeight = Nothing) Then m_TitleHeight = CInt(e.Graphics.MeasureString(ItemName, m_itemTitleFont).Height)

        If (e.Index <= ListBoxOptions.Items.Count - 1) Then

            itemRect = New Rectangle(e.Bounds.Left + xOffset, e.Bounds.Top + yOffset, imgItem.Width, imgItem.Height)
            e.Graphics.DrawImage(imgItem, itemRect, 0, 0, imgItem.Width, imgItem.Height, GraphicsUnit.Pixel, ip)
            ' The label starts 10 pixels right of the icon, and the row is inset by 3 pixels on
            ' each axis.
            e.Graphics.DrawString(ItemName, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + xOffset + imgItem.Width + 10, e.Bounds.Top + yOffset)

            DrawLine(e)
        End If

        e.Graphics.ResetClip()
        imgItem.Dispose()
        picSeperatorLine.Dispose()
        ip.Dispose()

    End Sub

    ''' <summary>
    ''' Dispatches on the tapped row index. Rows 1 to 5 do nothing until IsUserRegistered is set.
    ''' </summary>
    Private Sub ListBoxOptions_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxOptions.MouseUp
        If (Me.ListBoxOptions.SelectedIndex >= 0) Then
            Select Case ListBoxOptions.SelectedIndex
                Case 0
                    SettingsLogin_Click()
                Case 1
                    If (IsUserRegistered = True) Then
                        SettingsCall_Click()
                    End If
                Case 2
                    If (IsUserRegistered = True) Then
                        SettingsCallforward_Click()
                    End If
                Case 3
                    If (IsUserRegistered = True) Then
                        CallHistory_Click()
                    End If
                Case 4
                    If (IsUserRegistered = True) Then
                        FundTransfer_Click()
                    End If
                Case 5
                    If (IsUserRegistered = True) Then
                        Recharge_Click()
                    End If
                Case 6
                    ' The settings form is hidden before the update form opens modally with this
                    ' form as owner.
                    Me.Hide()
                    _fSoftwareUpdate = New frmUpdate()
                    _fSoftwareUpdate.ShowDialog(Me)
                Case 7
                    'Go to My m-Dialer
                    Dim sUrl As String
                    sUrl = "http://m.dialer.example/members.php?id=" + gUserName
                    ' The page opens in the device browser as a separate process, and the settings
                    ' screen stays as it is.
                    Process.Start("IExplore.exe", sUrl)
                Case 8
                    'Go to Help
                    Dim sUrl As String = "http://m.dialer.example/help.php"
                    Process.Start("IExplore.exe", sUrl)
                Case 9
                    About_Click()
                Case Else
                    ' Not going to happen, but adding this for completeness
            End Select
        End If

    End Sub

    Private Sub ListBoxOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxOptions.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sizes the form and both full-height lists to the screen. Working areas taller than 700
    ''' pixels reserve 55 pixels for the menu, others 26. For example, a 320-pixel area gives a form
    ''' of 294 and lists of 264.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim scrArea As Screen
        Dim menuArea As Integer = 26
        Dim menuListArea As Integer = 4
        'Set the width of the listbox
        scrArea = System.Windows.Forms.Screen.PrimaryScreen()

        If (scrArea.WorkingArea.Height > 700) Then

            menuArea = 55
            menuListArea = 7
        End If
        Dim sHeight As Integer = scrArea.WorkingArea.Height - menuArea

        Me.Height = sHeight
        pnlViewCallHistory.Height = sHeight
        ListBoxCalls.Height = sHeight - 30
        pnlSettingOptions.Height = sHeight
        ListBoxOptions.Height = sHeight - 30

        Me.Text = BrandName & " Settings"

    End Sub

    ''' <summary>
    ''' Creates the contacts form on first use and reuses the same instance afterwards.
    ''' </summary>
    Private Sub picBuddies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBuddies.Click
        If (_fContacts Is Nothing) Then
            _fContacts = New frmContacts
            _fContacts.Show()
        Else
            _fContacts.Show()
        End If
    End Sub

    ''' <summary>
    ''' Creates the services form on first use and reuses it afterwards, as for contacts.
    ''' </summary>
    Private Sub picServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picServices.Click
        If (_fServices Is Nothing) Then
            _fServices = New frmServices
            _fServices.Show()
        Else
            _fServices.Show()
        End If
    End Sub

    ''' <summary>
    ''' Draws one call record: the called number in the title font, then the details one title
    ''' height lower, both taken from arrCDR by item index.
    ''' </summary>
    Private Sub ListBoxCalls_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxCalls.DrawItem
        Dim ip As New System.Drawing.Imaging.ImageAttributes()
        Dim xOffset As Integer = 3
        Dim yOffset As Integer = 3

        e.Graphics.SetClip(e.Bounds)
        If (ListBoxCalls.SelectedIndex = e.Index) Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If

        m_CalledName = Trim(arrCDR(e.Index).CalledNumber)
        m_CallDetail = Trim(arrCDR(e.Index).Details)

        ' A 1 by 1 bitmap stands where the icon would be, so the text starts at xOffset plus 1,
        ' which is 4 pixels.
        Dim imgItem As New Bitmap(1, 1)
        Dim picSeperatorLine As New Bitmap(sAppPath + "/Images/list_separator_line.png")

        Dim testPixel As Color = imgItem.GetPixel(0, 0)
        ip.SetColorKey(testPixel, testPixel)

        If (m_TitleHeight = Nothing) Then m_TitleHeight = CInt(e.Graphics.MeasureString(m_CalledName, m_CallItemTitleFont).Height)

        If (e.Index <= ListBoxCalls.Items.Count - 1) Then
            e.Graphics.DrawString(m_CalledName, m_CallItemTitleFont, m_itemTitleBrush, e.Bounds.Left + xOffset + imgItem.Width, e.Bounds.Top + yOffset)
            ' The detail line sits m_TitleHeight below the top; that value may have been measured
            ' with the option list's larger font.
            e.Graphics.DrawString(m_CallDetail, m_itemDetailFont, m_itemDetailBrush, e.Bounds.Left + xOffset + imgItem.Width, e.Bounds.Top + m_TitleHeight + yOffset)
            DrawLine(e)
        End If

        e.Graphics.ResetClip()
        imgItem.Dispose()
        picSeperatorLine.Dispose()
        ip.Dispose()

    End Sub

    Private Sub cmbAudioProtocol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudioProtocol.SelectedIndexChanged

    End Sub
End Class
