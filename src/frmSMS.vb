' Lets the user build a recipient list, write a text and send it through the SIP registrar, one
' request for each distinct number, then gathers the asynchronous send results into a report.
' Recipients are rows of paired clear-icon PictureBox and Label controls in pnlRecipients, named
' by row index, and each label's Tag carries name, number and type; sending, reporting and removal
' all read these controls back. Views are switched by toggling panel Visible flags. Past outgoing
' messages are loaded from the U_SMS table into a DataSet whose row indexes match the owner-drawn
' list, and a chosen message can be copied into the message box. Send counters and success and
' failure number lists are reset in gfbSend_Click and consumed in sync_SentSMS.
Imports System.Data.SqlServerCe
Imports System.IO
Public Class frmSMS

    Private aRecipients As String()
    ''' <summary>
    ''' Holds "name----number" entries at the same index as the items in ListBoxContacts, so a
    ''' selected list index maps straight to its mobile number.
    ''' </summary>
    Private aConMobile As String()
    ''' <summary>
    ''' Number of recipient rows shown; it is also the index given to the next row's control names
    ''' and its vertical position.
    ''' </summary>
    Dim indexRecipient As Short = 0
    Private ols As Microsoft.WindowsMobile.PocketOutlook.OutlookSession
    Private ConCol As Microsoft.WindowsMobile.PocketOutlook.ContactCollection
    ''' <summary>
    ''' Semicolon-joined recipient display texts. BuildContactList searches it to hide contacts
    ''' already added.
    ''' </summary>
    Dim sToList As String = ""
    ''' <summary>
    ''' Counts the distinct numbers sent in the current batch; sync_SentSMS closes the batch when
    ''' the response count reaches it.
    ''' </summary>
    Dim iMesgSendCount As Integer = 0
    Dim iMesgReceiveCount As Integer = 0
    Dim iSuccess As Integer = 0
    Dim iFail As Integer = 0
    Dim sMesgBody As String = ""
    Dim iMesgLen As Integer = 0
    Dim sMesgDateTime As String = ""
    Dim ds As DataSet
    Dim m_itemTitleFont As Font = New Font(FontUsed, 13, FontStyle.Regular)
    Dim m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    Dim m_itemDetailFont As Font = New Font(FontUsed, 8, FontStyle.Regular)
    Dim m_itemDetailBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    Dim m_linePen As Pen = New Pen(Color.FromArgb(180, 180, 180))
    Dim m_TitleHeight As Integer = 0
    Dim m_RecieverWidth As Integer = 0
    Dim m_RecieverHeight As Integer = 0
    Private isLoaded As Boolean = False
    ''' <summary>
    ''' Comma-joined numbers that got a 200 response in the current batch, starting with a comma;
    ''' m_SmsFailureNo holds the rest. Both are used to ignore a repeated response for the same
    ''' number.
    ''' </summary>
    Private m_SmsSuccessNo As String
    Private m_SmsFailureNo As String
    ''' <summary>
    ''' Extra pixels added to recipient row sizes: 0 normally, 20 on a tall screen (set in New).
    ''' </summary>
    Private m_Size As Integer

    Dim RecipientDetails As Struct_RecipientDetails() = New Struct_RecipientDetails(10) {}
    Public sRecipientName As String = ""
    Public sNumberType As String = ""
    ''' <summary>
    ''' Suffix added to image file names; New sets it to "_vga" on tall screens, so it is known
    ''' before Load builds any image path.
    ''' </summary>
    Private sVGA As String = ""


    Private Sub frmSMS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub frmSMS_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
    End Sub

    Private Sub frmSMS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ols = New Microsoft.WindowsMobile.PocketOutlook.OutlookSession

        Me.pnlInsertText.Visible = False
        Me.pnlMessage.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlSendText.Visible = True
        Me.pnlButtons.Visible = True
        txtSMSNumber.Focus()

        ' When the home form passes a number, it is put in the recipient list at once.
        If _fHome.sNumberToCall <> "" Then

            ' Check if homenumber is in contact list
            Dim Recipient As Struct_RecipientDetails = modPublic.SearchContacts(_fHome.sNumberToCall)
            AddRecipient(Recipient.sRecipientName, Recipient.sNumber, Recipient.sType)
        End If

        gfbRecipients.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbMessage.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbSend.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbClear.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbInsertMessage.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbInsert.FillDirection = GradientFill.FillDirection.TopToBottom
        Cursor.Current = Cursors.Default
        picClear.Image = New Bitmap(sAppPath & "/Images/icon_clear" & sVGA & ".png")

        picEnterRecipient.Image = New Bitmap(sAppPath & "/Images/icon_correct" & sVGA & ".png")

        picAddSMSContact.Image = New Bitmap(sAppPath & "/Images/icon_sms_addrecipient" & sVGA & ".png")
    End Sub

    ''' <summary>
    ''' Opens the detail view for a message whose PictureBox is named "picSMS" plus its row index in
    ''' the "SMS" table.
    ''' </summary>
    Sub Click_SMS(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim MesgIndex As Integer = 0

        pnlMessage.Visible = False
        pnlSendText.Visible = False
        pnlContacts.Visible = False
        pnlButtons.Visible = False
        pnlMessageDetail.Visible = True
        pnlInsertText.Visible = False

        MesgIndex = CInt(Replace(DirectCast(sender, PictureBox).Name, "picSMS", ""))
        lblSent.Text = "Sent: " & CDate(ds.Tables("SMS").Rows(MesgIndex).Item("Text_Time")).ToString("dd-MMM-yy hh:mm tt")
        lblToList.Text = "To: " & ds.Tables("SMS").Rows(MesgIndex).Item("ToList")
        lblText.Text = "Contents: " & ds.Tables("SMS").Rows(MesgIndex).Item("Text_Body")

    End Sub

    Private Sub picEnterRecipient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEnterRecipient.Click
        If txtSMSNumber.Text = "" Then
            MessageBox.Show("Enter contact number.", gMessageTitle)
            Exit Sub
        End If

        ' The typed number is matched against contacts so the row can show a name; the looked-up
        ' fields are passed on as they come back.
        Dim Recipient As Struct_RecipientDetails = modPublic.SearchContacts(txtSMSNumber.Text)
        AddRecipient(Recipient.sRecipientName, Recipient.sNumber, Recipient.sType)
    End Sub

    ''' <summary>
    ''' Adds one recipient row: a clear icon and a label placed at row indexRecipient. Both controls
    ''' carry the same index in their names so Remove_Recipient can pair and renumber them.
    ''' </summary>
    Sub AddRecipient(ByVal sRecipient As String, ByVal sNumber As String, ByVal sNumberType As String)

        Dim label As New Label()
        Dim pic As New PictureBox()

        ReDim aRecipients(indexRecipient)

        ' Stored in the label's Tag; SearchContacts reads it back to map between the shown name
        ' and the number.
        Dim RecipientDetail As New Struct_RecipientDetails
        RecipientDetail.sRecipientName = sRecipient
        RecipientDetail.sNumber = sNumber
        RecipientDetail.sType = sNumberType

        With pic
            .Name = "picClear" & indexRecipient
            .Image = New Bitmap(sAppPath & "/Images/icon_clear" & sVGA & ".png")
            .Left = 2
            .Width = 20 + m_Size
            .Height = 20 + m_Size
            ' Rows step by height + 2: 22 px normally, 42 px on tall screens, the same steps
            ' Remove_Recipient uses to move rows up. Example: the third row (index 2) at normal
            ' size sits at 2 + 22 * 2 = 46.
            .Top = 2 + (.Height + 2) * indexRecipient
            .Parent = pnlRecipients
            AddHandler .Click, AddressOf Remove_Recipient
        End With

        With label
            .Name = "lblContact" & indexRecipient
            ' A row shows the contact name when one is known, otherwise the number.
            .Text = IIf(sRecipient <> "", sRecipient, sNumber)
            .Left = pic.Width + 10
            .Width = Me.Width - pic.Width - 20
            .Height = 20 + m_Size
            .Top = 2 + (.Height + 2) * indexRecipient
            .ForeColor = Color.Black
            .Font = New Font("Tahoma", 11, FontStyle.Bold)
            .TextAlign = ContentAlignment.TopLeft
            .Parent = pnlRecipients
            .Tag = RecipientDetail
        End With

        txtSMSNumber.Text = ""
        indexRecipient = indexRecipient + 1
        ' The same display text is appended with a leading ";", the form Remove_Recipient expects
        ' when it cuts an entry out.
        sToList = sToList & ";" & IIf(sRecipient <> "", sRecipient, sNumber)
    End Sub

    ''' <summary>
    ''' Removes the row whose clear icon was tapped, then moves every later row up one step and
    ''' lowers its index by one. This keeps control names numbered 0 to indexRecipient - 1 with no
    ''' gaps.
    ''' </summary>
    Sub Remove_Recipient(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim str As Object
        Dim index As Integer
        Dim i As Integer
        Dim x As Short
        Dim sPicName As String
        Dim picRecipient As PictureBox = DirectCast(sender, PictureBox)
        sPicName = picRecipient.Name
        ' Row index of the tapped icon, taken from its name, for example "picClear2" gives 2.
        x = CInt(Replace(sPicName, "picClear", ""))

        ' Disposing a child takes it out of the collection, so walking from the end keeps the
        ' indexes still to visit valid.
        For index = pnlRecipients.Controls.Count - 1 To 0 Step -1
            str = pnlRecipients.Controls.Item(index)

            If TypeOf str Is PictureBox Then
                If DirectCast(str, PictureBox).Name = "picClear" & x Then
                    pnlRecipients.Controls.Item(index).Dispose()
                End If
            End If

            If TypeOf str Is Label Then
                If DirectCast(str, Label).Name = "lblContact" & x Then
                    ' A ";" is appended so every entry is framed by semicolons, and only the first
                    ' match is replaced. Example: ";Ann;Bob" becomes ";Ann;Bob;", removing ";Ann;"
                    ' leaves ";Bob;", and TrimEnd gives ";Bob".
                    sToList = Replace(sToList & ";", ";" & DirectCast(str, Label).Text & ";", ";", 1, 1).TrimEnd(";"c)
                    pnlRecipients.Controls.Item(index).Dispose()
                End If
            End If

        Next


        ' i is reset for each control, so it is only ever 0 or 1: each later row moves exactly one
        ' row up. Example: removing row 1 of rows 0 to 2 moves row 2 up 22 px and renames it
        ' picClear1.
        For Each str In pnlRecipients.Controls
            i = 0
            If TypeOf str Is PictureBox Then
                If x < CInt(Replace(DirectCast(str, PictureBox).Name, "picClear", "")) Then
                    i = i + 1
                End If

                If i > 0 Then
                    DirectCast(str, PictureBox).Top = DirectCast(str, PictureBox).Top - IIf(sVGA <> "", 42, 22) * i
                    DirectCast(str, PictureBox).Name = "picClear" & (CInt(Replace(DirectCast(str, PictureBox).Name, "picClear", "")) - i).ToString
                End If
            End If
        Next

        ' The labels get the same shift and renaming as the icons, so each pair keeps matching
        ' names and positions.
        For Each str In pnlRecipients.Controls
            i = 0
            If TypeOf str Is Label Then
                If x < CInt(Replace(DirectCast(str, Label).Name, "lblContact", "")) Then
                    i = i + 1
                End If

                If i > 0 Then
                    DirectCast(str, Label).Top = DirectCast(str, Label).Top - IIf(sVGA <> "", 42, 22) * i
                    DirectCast(str, Label).Name = "lblContact" & (CInt(Replace(DirectCast(str, Label).Name, "lblContact", "")) - i).ToString
                End If
            End If
        Next
        ' The next AddRecipient then places its row just below the last remaining one.
        indexRecipient = indexRecipient - 1

    End Sub

    Private Sub picClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClear.Click
        If txtSMSNumber.Text <> "" Then
            txtSMSNumber.Text = ""
        End If
        txtSMSNumber.Focus()
    End Sub

    ''' <summary>
    ''' Loads outgoing messages, newest first, into ds table "SMS" and binds it to ListBoxMesg. List
    ''' item indexes are therefore table row indexes, which DrawItem and MouseUp depend on.
    ''' </summary>
    Sub FillSMSFromDB()

        Dim SqlCom As SqlCeCommand = Nothing
        Dim SqlCon As SqlCeConnection = New SqlCeConnection(ConnectionString)
        Dim sComSQL As String = "Select Id,ToList,Text_Body,Text_Time From U_SMS Where Text_Type = 'OUT' Order By Text_Time Desc"
        Dim sMsg As String = "No Recent Outgoing Calls."
        Dim SqlAdp As SqlCeDataAdapter

        Try
            SqlCom = New SqlCeCommand(sComSQL, SqlCon)
            SqlAdp = New SqlCeDataAdapter(SqlCom)
            SqlCom.CommandType = CommandType.Text

            ds = New DataSet
            SqlCom.Connection.Open()
            SqlAdp.Fill(ds, "SMS")

            If ds.Tables("SMS").Rows.Count <> 0 Then
                Me.ListBoxMesg.Items.Clear()
                ListBoxMesg.DataSource = ds.Tables("SMS")
                ListBoxMesg.SelectedIndex = -1
                Me.ListBoxMesg.Visible = True
                Me.lblNoTextMsg.Visible = False
            Else
                Me.ListBoxMesg.Visible = False
                Me.lblNoTextMsg.Text = "Text message history is blank."
                Me.lblNoTextMsg.Visible = True

            End If
        Catch ex As Exception
            ErrorLog.Append(ex.Message, ex.StackTrace)
            ' ds no longer holds the "SMS" table the list is bound to, so the list is not drawn
            ' or tapped.
            Me.ListBoxMesg.Visible = False
        Finally
            SqlCom.Dispose()
            SqlCon.Close()
        End Try

        ' Resets the wait cursor set by gfbInsertMessage_Click.
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub gfbInsertMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbInsertMessage.Click

        Cursor.Current = Cursors.WaitCursor

        Me.pnlMessage.Visible = False
        Me.pnlSendText.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlButtons.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlInsertText.Visible = True


        Me.Text = BrandName & " Insert message"

        FillSMSFromDB()

    End Sub

    Private Sub gfbRecipients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbRecipients.Click
        viewReceipientsPanel()
    End Sub

    Sub viewReceipientsPanel()
        Me.pnlMessage.Visible = False
        Me.pnlInsertText.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlSendText.Visible = True
        Me.pnlButtons.Visible = True
        txtSMSNumber.Focus()
    End Sub

    Private Sub gfbMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbMessage.Click
        viewMessagePanel()
    End Sub

    Sub viewMessagePanel()
        Me.pnlSendText.Visible = False
        Me.pnlMessage.Visible = True
        Me.pnlInsertText.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlButtons.Visible = True
        txtMessage.Focus()

    End Sub

    ''' <summary>
    ''' Gathers the recipient labels, turns names into numbers, checks the message and sends one
    ''' request for each distinct number. Results arrive later through proxy_SentSMS.
    ''' </summary>
    Private Sub gfbSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbSend.Click

        Cursor.Current = Cursors.WaitCursor

        Dim str As Object
        Dim index As Integer
        Dim x As Short
        Dim sUserIDs As String = ""
        Dim aUser As String()

        x = 0
        ' All batch state is reset before sending, because sync_SentSMS compares counts and number
        ' lists against this batch only.
        sToList = ""
        iMesgReceiveCount = 0
        iMesgSendCount = 0
        iSuccess = 0
        iFail = 0
        m_SmsSuccessNo = ""
        m_SmsFailureNo = ""

        For index = 0 To pnlRecipients.Controls.Count - 1
            str = pnlRecipients.Controls.Item(index)

            If TypeOf str Is Label Then
                sToList = sToList & ";" & DirectCast(str, Label).Text
            End If
        Next

        If sToList = "" Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("Recipients list is blank.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
            viewReceipientsPanel()
            Exit Sub
        End If

        ' Removes the leading ";" so Split gives no empty first entry.
        sToList = sToList.Substring(1)
        aUser = Split(sToList, ";")

        For x = 0 To aUser.Length - 1
            ' Labels showing a name are mapped to the number stored in their Tag; labels already
            ' showing a number come back unchanged.
            sUserIDs = sUserIDs & "," & SearchContacts(aUser(x), True)
        Next

        If sUserIDs <> "" Then
            sUserIDs = sUserIDs.Substring(1)
        End If

        'Validate Message
        sMesgBody = Trim(txtMessage.Text())
        iMesgLen = sMesgBody.Length

        If sMesgBody = "" Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("Message is blank.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
            viewMessagePanel()
            Exit Sub
        End If

        ' The send time is captured once, so the record made after the last response carries the
        ' time of sending.
        sMesgDateTime = Now.ToString("MM/dd/yyyy HH:mm:ss")

        aUser = Split(sUserIDs, ",")
        For x = 0 To aUser.Length - 1
            ' A number listed twice is sent once, as sync_SentSMS counts one response a number.
            If Array.IndexOf(aUser, aUser(x)) < x Then Continue For

            iMesgSendCount = iMesgSendCount + 1

            Dim sText As String = ""
            ' The body is percent-escaped before being passed to the registrar.
            sText = Uri.EscapeDataString(sMesgBody)
            SendTextMessage(aUser(x), gHPNo, sText)
        Next

    End Sub
    Sub SendTextMessage(ByVal ToNumber As String, ByVal FromNumber As String, ByVal Mesg As String)

        ' The form's handler is taken off before it is added, so one response runs proxy_SentSMS
        ' once; sync_SentSMS takes it off when the batch is complete.
        RemoveHandler Sipek.Sip.pjsipRegistrar.Instance.SMSSent, AddressOf proxy_SentSMS
        AddHandler Sipek.Sip.pjsipRegistrar.Instance.SMSSent, AddressOf proxy_SentSMS

        LogDebugT("SendTextMessage(), smsserver = " & CurrentRegister.smsServer.ToString())
        Sipek.Sip.pjsipRegistrar.Instance.sendSMS(ToNumber, FromNumber, Mesg, gSIPSERVER, CurrentRegister.smsServer)

    End Sub

    ''' <summary>
    ''' Send responses can arrive on another thread; this re-invokes itself on the home form's UI
    ''' thread, then goes on to sync_SentSMS there.
    ''' </summary>
    Private Sub proxy_SentSMS(ByVal tonum As String, ByVal code As Integer, ByVal reason As String)
        If (_fHome.InvokeRequired) Then
            _fHome.Invoke(New Sipek.Sip.OnSentSMS(AddressOf proxy_SentSMS), New Object() {tonum, code, reason})
        Else
            sync_SentSMS(tonum, code, reason)
        End If
    End Sub
    ''' <summary>
    ''' Records one send response. A response for a number already recorded is ignored. When
    ''' responses equal sends, it saves the message, reports each number's result and resets the
    ''' recipient view.
    ''' </summary>
    Private Sub sync_SentSMS(ByVal toNum As String, ByVal code As Integer, ByVal reason As String)
        Dim sMsg As String = ""
        Dim SuccessNoList() As String
        Dim FailureNoList() As String
        Dim Number As String = ""
        Dim iFirst As Integer
        Dim iLast As Integer
        Dim j As Integer
        Dim x As Integer

        If toNum <> "" Then
            ' The number is the text between the first ":" and the "@". Example: "x:555@y" gives
            ' iFirst 2, iLast 5 and Number "555".
            iFirst = toNum.IndexOf(":") + 1
            iLast = toNum.IndexOf("@")
            If iFirst <> -1 And iLast <> -1 Then
                Number = toNum.Substring(iFirst, iLast - iFirst)
            End If
        End If

        '1.0.8.8 handle repeat message response invokes correctly.
        If m_SmsSuccessNo <> "" Then
            SuccessNoList = m_SmsSuccessNo.Split(","c)
            For i As Integer = 0 To SuccessNoList.Length - 1
                If String.Equals(SuccessNoList(i), Number) Then
                    Return
                End If
            Next
        End If
        If m_SmsFailureNo <> "" Then
            FailureNoList = m_SmsFailureNo.Split(","c)
            For i As Integer = 0 To FailureNoList.Length - 1
                If String.Equals(FailureNoList(i), Number) Then
                    Return
                End If
            Next
        End If
        '1.0.8.8 end.

        Select Case code
            ' Only code 200 counts as success; any other code is a failure.
            Case 200
                iSuccess = iSuccess + 1
                m_SmsSuccessNo = m_SmsSuccessNo + "," + Number
            Case Else
                iFail = iFail + 1
                m_SmsFailureNo = m_SmsFailureNo + "," + Number
        End Select

        iMesgReceiveCount = iMesgReceiveCount + 1
        If iMesgSendCount = iMesgReceiveCount Then

            RemoveHandler Sipek.Sip.pjsipRegistrar.Instance.SMSSent, AddressOf proxy_SentSMS
            ' After the last response the handler is removed, so responses for this batch are no
            ' longer handled here.
            IsUsedSMS = True

            ' set regtimer to check the register
            LogDebugT("sync_SentSMS(), start RegTimer")
            ' Starts the home form's registration check one second after the batch completes.
            _fHome.RegTimer.Interval = 1000
            _fHome.RegTimer.Enabled = True

            'Update text message list in V0 database
            RecordMessage(sToList, sMesgBody, "OUT", sMesgDateTime, iMesgLen)


            If iSuccess > 0 Then
                m_SmsSuccessNo.Trim(","c)
                ' The list starts with a comma, so the first split entry is empty; the <> "" test
                ' skips it.
                SuccessNoList = m_SmsSuccessNo.Split(","c)
                For j = 0 To SuccessNoList.Length - 1
                    ' Numbers are shown as contact names via the label Tags, so this must run
                    ' before pnlRecipients is cleared below.
                    If SuccessNoList(j) <> "" Then sMsg = sMsg & "Send " & SearchContacts(SuccessNoList(j), False) & " successfully" & vbCr
                Next
            End If

            If iFail > 0 Then
                m_SmsFailureNo.Trim(","c)
                FailureNoList = m_SmsFailureNo.Split(","c)
                For x = 0 To FailureNoList.Length - 1
                    If FailureNoList(x) <> "" Then sMsg = sMsg & "Send " & SearchContacts(FailureNoList(x), False) & " fail" & vbCr
                Next

            End If

            Cursor.Current = Cursors.Default
            MessageBox.Show(sMsg, "Send text message report", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

            txtMessage.Text = ""
            ' Removing all rows and setting indexRecipient to 0 makes the next recipient start
            ' again at the top row.
            pnlRecipients.Controls.Clear()
            sToList = ""
            viewReceipientsPanel()
            indexRecipient = 0

        End If
    End Sub

    Private Sub picAddSMSContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picAddSMSContact.Click
        pnlContacts.Visible = True
        pnlSendText.Visible = False
        pnlMessage.Visible = False
        pnlInsertText.Visible = False
        pnlButtons.Visible = False
        pnlMessageDetail.Visible = False

        txtSearchContact.Text = ""
        txtSearchContact.Focus()

        Me.Refresh()

        ' An empty search string lists every contact that has a mobile number.
        BuildContactList("")
    End Sub

    ''' <summary>
    ''' Rebuilds the contact picker from the Outlook contacts. It keeps only entries with a mobile
    ''' number whose name contains the search text, ignoring case, and whose name is not already in
    ''' sToList. isLoaded stays False during the rebuild so MouseUp ignores taps on a half-built
    ''' list.
    ''' </summary>
    Sub BuildContactList(ByVal SearchString As String)
        isLoaded = False
        Dim index, i As Integer
        Dim aContact As String
        i = 0
        ListBoxContacts.Items.Clear()
        ConCol = ols.Contacts.Items
        ReDim aConMobile(0)
        ' Sized from the full contact count; only the first i entries are filled, in step with the
        ' list items.
        ReDim aConMobile(ConCol.Count + 10)

        For index = 0 To ConCol.Count - 1
            If ConCol(index).MobileTelephoneNumber <> "" Then
                aContact = ConCol(index).FileAs

                ' The exclusion is a substring test, so a contact whose name is contained in any
                ' text already in sToList is hidden too.
                If ((InStr(aContact, SearchString, CompareMethod.Text) > 0 Or SearchString = "") And InStr(sToList, aContact, CompareMethod.Text) = 0) Then


                    Me.ListBoxContacts.Items.Add(aContact)
                    aConMobile(i) = aContact & "----" & ConCol(index).MobileTelephoneNumber    'contact name + mobile number
                    i = i + 1
                End If
            End If
        Next

        If ListBoxContacts.Items.Count > 0 Then
            Me.ListBoxContacts.Visible = True
            Me.lblNoContact.Visible = False
            ListBoxContacts.SelectedIndex = -1
        Else
            Me.ListBoxContacts.Visible = False
            lblNoContact.Text = "No contacts to add"
            Me.lblNoContact.Visible = True
        End If

        txtSearchContact.Focus()
        txtSearchContact.Focus()
        txtSearchContact.SelectionStart = txtSearchContact.Text.Length
        txtSearchContact.SelectionLength = 0
        isLoaded = True
    End Sub

    ''' <summary>
    ''' Adds the contact whose PictureBox name ends with an index into aConMobile; Split on "----"
    ''' gives the name at 0 and the number at 1.
    ''' </summary>
    Sub Add_Contact(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim PicIndex As Integer
        Dim sUserString As String()
        Dim picContact As PictureBox = DirectCast(sender, PictureBox)
        PicIndex = CInt(Replace(picContact.Name, "picMobContact", ""))
        sUserString = Split(aConMobile(PicIndex), "----")
        AddRecipient(sUserString(0), sUserString(1), "Mobile")
        ViewChange_Contact_Send()
    End Sub

    Private Sub picBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBack.Click
        ViewChange_Contact_Send()
    End Sub

    Sub ViewChange_Contact_Send()
        Me.pnlMessage.Visible = False
        Me.pnlInsertText.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlSendText.Visible = True
        Me.pnlButtons.Visible = True
        txtSMSNumber.Text = ""
        txtSMSNumber.Focus()
    End Sub

    Private Sub txtSearchContact_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchContact.TextChanged
        BuildContactList(txtSearchContact.Text)
    End Sub

    ''' <summary>
    ''' Looks through the recipient labels' Tags. With CheckName True it turns a name into its
    ''' number; otherwise it turns a number into its name, or the number when no name is stored.
    ''' When nothing matches, sName is returned as given. The scan runs from the last control and
    ''' stops at the first match.
    ''' </summary>
    Function SearchContacts(ByVal sName As String, ByVal CheckName As Boolean) As String
        Dim Str As Object
        Dim index As Integer
        Dim sSearchName As String = sName
        Dim RecipientDetail As Struct_RecipientDetails
        Dim EmptyRecipientDetail As Struct_RecipientDetails = New Struct_RecipientDetails()

        For index = pnlRecipients.Controls.Count - 1 To 0 Step -1
            Str = pnlRecipients.Controls.Item(index)

            If TypeOf Str Is Label Then
                Dim oTag As Object = DirectCast(Str, Label).Tag
                RecipientDetail = If(oTag Is Nothing, EmptyRecipientDetail, CType(oTag, Struct_RecipientDetails))

                If CheckName = True Then
                    If sName = RecipientDetail.sRecipientName Then
                        sSearchName = RecipientDetail.sNumber
                        Exit For
                    End If
                Else
                    If sName = RecipientDetail.sNumber Then
                        sSearchName = IIf(RecipientDetail.sRecipientName <> "", RecipientDetail.sRecipientName, sName)
                        Exit For
                    End If
                End If
            End If
        Next

        Return sSearchName

    End Function


    ''' <summary>
    ''' Goes back from message detail to the stored-message list.
    ''' </summary>
    Private Sub picBackDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackDetail.Click

        Me.pnlMessage.Visible = False
        Me.pnlInsertText.Visible = True
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlSendText.Visible = False
        Me.pnlButtons.Visible = False


    End Sub
    ''' <summary>
    ''' Goes back to the message panel, where inserted text lands.
    ''' </summary>
    Sub Click_Back_InsertText()
        Me.pnlMessage.Visible = True
        Me.pnlInsertText.Visible = False
        Me.pnlContacts.Visible = False
        Me.pnlMessageDetail.Visible = False
        Me.pnlSendText.Visible = False
        Me.pnlButtons.Visible = True
        txtMessage.Focus()
    End Sub
    Private Sub gfbInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbInsert.Click
        Dim sMsg As String = ""

        sMsg = Replace(lblText.Text, "Contents: ", "")
        ' Undoes the doubled "&" added for display in ListBoxMesg_MouseUp, so the message gets the
        ' original text.
        sMsg = Replace(sMsg, "&&", "&")
        txtMessage.Text = sMsg
        Click_Back_InsertText()
    End Sub

    Private Sub picbackInsertText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbackInsertText.Click
        Click_Back_InsertText()
    End Sub

    Private Sub gfbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbClear.Click
        txtMessage.Text = ""
        txtMessage.Focus()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_Size = 0
        Dim primaryScr As Screen = Screen.PrimaryScreen
        ' Screens taller than 700 px use "_vga" images, 40 px icons and rows 20 px larger.
        If primaryScr.WorkingArea.Height > 700 Then
            sVGA = "_vga"
            m_Size = 20

            picClear.Size = New Size(40, 40)
            picEnterRecipient.Size = New Size(40, 40)
            picAddSMSContact.Size = New Size(40, 40)

            picBack.Size = New Size(40, 40)
            picBack.Image = New Bitmap(sAppPath & "/Images/icon_back_vga.png")

            picbackInsertText.Size = New Size(40, 40)
            picbackInsertText.Image = New Bitmap(sAppPath & "/Images/icon_back_vga.png")

            picBackDetail.Size = New Size(40, 40)
            picBackDetail.Image = New Bitmap(sAppPath & "/Images/icon_back_vga.png")

        End If


        Me.Text = BrandName & " Send Text"


    End Sub

    ''' <summary>
    ''' Draws one stored message in three lines: shortened body, recipient list and send time, next
    ''' to an icon whose top-left pixel colour is drawn as transparent.
    ''' </summary>
    Private Sub ListBoxMesg_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxMesg.DrawItem
        Dim myImageAttr As New Imaging.ImageAttributes()
        Dim TextOffSetX As Integer = 3
        Dim TextOffSetY As Integer = 3
        Dim sMesgText As String = ""
        Dim sMesgFrom As String = ""
        Dim sMesgSent As String = ""

        e.Graphics.SetClip(e.Bounds)

        If ListBoxMesg.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If

        sMesgText = CStr(ds.Tables("SMS").Rows(e.Index).Item("Text_Body"))
        sMesgText = Replace(sMesgText, vbLf, " ")
        sMesgText = Replace(sMesgText, vbCr, " ")
        ' Bodies over 20 characters are cut to 19 plus "...". Example: a 25-character body is
        ' drawn as 22 characters.
        If sMesgText.Length > 20 Then sMesgText = sMesgText.Substring(0, 19) & "..."

        sMesgFrom = CStr(ds.Tables("SMS").Rows(e.Index).Item("ToList"))
        ' Recipient lists over 28 characters are cut to 27 plus "..."; shorter ones are padded to
        ' 27 so the measured width is the same for every item.
        If sMesgFrom.Length > 28 Then
            sMesgFrom = sMesgFrom.Substring(0, 27) & "..."
        Else
            sMesgFrom = sMesgFrom.PadRight(27)
        End If

        sMesgSent = CDate(ds.Tables("SMS").Rows(e.Index).Item("Text_Time")).ToString("dd-MMM-yy hh:mm tt")


        Dim bmpIcon As New Bitmap(sAppPath & "/Images/list_sms" & sVGA & ".png")
        Dim separator As New Bitmap(sAppPath & "/Images/list_separator_line.png")
        Dim c As Color = bmpIcon.GetPixel(0, 0)

        myImageAttr.SetColorKey(c, c)

        ' Line heights are measured once and cached. m_TitleHeight is shared with
        ' ListBoxContacts_DrawItem, so whichever list draws first sets it.
        If m_TitleHeight = 0 Then
            m_TitleHeight = CInt(e.Graphics.MeasureString(sMesgText, m_itemTitleFont).Height)
        End If

        If m_RecieverWidth = 0 Then
            m_RecieverWidth = CInt(e.Graphics.MeasureString(sMesgFrom, m_itemDetailFont).Width)
            m_RecieverHeight = CInt(e.Graphics.MeasureString(sMesgFrom, m_itemDetailFont).Height)
        End If



        If e.Index <= ListBoxMesg.Items.Count - 1 Then
            Dim imgRec As System.Drawing.Rectangle = New System.Drawing.Rectangle(e.Bounds.Left + TextOffSetX, e.Bounds.Top + TextOffSetY, bmpIcon.Width, bmpIcon.Height)
            e.Graphics.DrawImage(bmpIcon, imgRec, 0, 0, bmpIcon.Width, bmpIcon.Height, GraphicsUnit.Pixel, myImageAttr)
            e.Graphics.DrawString(sMesgText, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + TextOffSetX + bmpIcon.Width + 10, e.Bounds.Top + TextOffSetY)
            e.Graphics.DrawString(sMesgFrom, m_itemDetailFont, m_itemDetailBrush, e.Bounds.Left + TextOffSetX + bmpIcon.Width + 10, e.Bounds.Top + TextOffSetY + 1 + m_TitleHeight)
            e.Graphics.DrawString(sMesgSent, m_itemDetailFont, m_itemDetailBrush, e.Bounds.Left + TextOffSetX + bmpIcon.Width + 10, e.Bounds.Top + TextOffSetY + 1 + m_TitleHeight + 1 + m_RecieverHeight)
            DrawLine(e)

        End If

        e.Graphics.ResetClip()
        bmpIcon.Dispose()
        separator.Dispose()
        myImageAttr.Dispose()
    End Sub

    Private Sub ListBoxContacts_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxContacts.DrawItem

        Dim myImageAttr As New Imaging.ImageAttributes()
        Dim TextOffSetX As Integer = 3
        Dim TextOffSetY As Integer = 3
        Dim sMesgText As String = ""

        e.Graphics.SetClip(e.Bounds)

        If ListBoxContacts.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If

        ' Contacts are drawn as a single title line from the list item text.
        sMesgText = ListBoxContacts.Items(e.Index).Text

        Dim bmpIcon As New Bitmap(1, 1)
        Dim separator As New Bitmap(sAppPath & "/Images/list_separator_line.png")
        Dim c As Color = bmpIcon.GetPixel(0, 0)

        myImageAttr.SetColorKey(c, c)

        If m_TitleHeight = 0 Then
            m_TitleHeight = CInt(e.Graphics.MeasureString(sMesgText, m_itemTitleFont).Height)
        End If

        If e.Index <= ListBoxContacts.Items.Count - 1 Then
            ' bmpIcon is 1 px wide, so text starts at Left + 3 + 1 + 10 = 14.
            e.Graphics.DrawString(sMesgText, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + TextOffSetX + bmpIcon.Width + 10, e.Bounds.Top + TextOffSetY)
            DrawLine(e)
        End If


        e.Graphics.ResetClip()
        bmpIcon.Dispose()
        separator.Dispose()
        myImageAttr.Dispose()
    End Sub

    Private Sub ListBoxContacts_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxContacts.MouseUp
        If isLoaded Then

            If ListBoxContacts.SelectedIndex >= 0 Then
                Dim iContactIndex As Integer = ListBoxContacts.SelectedIndex
                ' The list index points to the matching aConMobile entry, since both are filled in
                ' the same order in BuildContactList.
                Dim sUserString As String() = Split(aConMobile(iContactIndex), "----")
                AddRecipient(sUserString(0), sUserString(1), "Mobile")

                ViewChange_Contact_Send()
            End If
        End If

    End Sub
    Private Sub ListBoxMesg_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxMesg.MouseUp
        If ListBoxMesg.SelectedIndex >= 0 Then

            Dim MesgIndex As Integer = 0

            pnlMessage.Visible = False
            pnlSendText.Visible = False
            pnlContacts.Visible = False
            pnlButtons.Visible = False
            pnlMessageDetail.Visible = True
            pnlInsertText.Visible = False

            MesgIndex = ListBoxMesg.SelectedIndex
            lblSent.Text = "Sent: " & CDate(ds.Tables("SMS").Rows(MesgIndex).Item("Text_Time")).ToString("dd-MMM-yy hh:mm tt")
            lblToList.Text = "To: " & ds.Tables("SMS").Rows(MesgIndex).Item("ToList")
            ' A "&" is doubled so the label shows it as a literal character; gfbInsert_Click turns
            ' "&&" back into "&".
            lblText.Text = "Contents: " & Replace(CStr(ds.Tables("SMS").Rows(MesgIndex).Item("Text_Body")), "&", "&&")

        End If
    End Sub

    ''' <summary>
    ''' Keeps ASCII letters and digits, writes a space as "+" and writes every other character as
    ''' "%" plus at least two lowercase hex digits of its code. Example: "a b!" becomes "a+b%21".
    ''' </summary>
    Public Shared Function UrlEncode(ByVal instring As String) As String
        Dim c As Integer
        Dim reader As New StringReader(instring)
        Dim writer As New StringWriter()

        c = reader.Read()

        While c <> -1
            If (c >= 48 AndAlso c <= 57) OrElse (c >= 65 AndAlso c <= 90) OrElse (c >= 97 AndAlso c <= 122) Then
                writer.Write(ChrW(c))
            ElseIf c = 32 Then
                writer.Write("+")
            Else
                writer.Write("%{0:x2}", c)
            End If

            c = reader.Read()
        End While

        Return writer.ToString()
    End Function

End Class
