Imports Microsoft.WindowsMobile.PocketOutlook
Imports OpenNETCF.Windows.Forms
Imports Sipek.Sip

''' <summary>
''' Tests the phonebook, contact editor and text message screens. Contacts are seeded through
''' OutlookSession and messages through RecordMessage, and the U_SMS table is checked for what was
''' stored.
''' </summary>
Public Class ContactsSmsTests

    Private Shared Sub AddContact(ByVal name As String, ByVal mobile As String, Optional ByVal home As String = "", Optional ByVal work As String = "")
        ' The full name goes to FileAs and its first word to FirstName; numbers not given stay
        ' empty strings, and Kestrel One's empty work number gets no option in the detail view
        ' below.
        Dim c As New Contact With {.FileAs = name, .FirstName = name.Split(" "c)(0), .MobileTelephoneNumber = mobile,
                                   .HomeTelephoneNumber = home, .BusinessTelephoneNumber = work}
        Run(Sub() Call New OutlookSession().Contacts.Items.Add(c))
    End Sub

    Private Shared Function Texts(ByVal list As ListBox2) As String()
        ' Returns the item texts in list order, read inside one Run call.
        Return Run(Function() Enumerable.Range(0, list.Items.Count).Select(Function(i) list.Items(i).Text).ToArray())
    End Function

    Private Shared Function Recipients(ByVal f As frmSMS) As String()
        ' Sorting by Top makes the result follow the recipients' order on screen, top first.
        Return Run(Function() f.pnlRecipients.Controls.OfType(Of Label).OrderBy(Function(l) l.Top).Select(Function(l) l.Text).ToArray())
    End Function

    ''' <summary>Types a number on the home form and taps one of its options, which may open a modal form.</summary>
    Private Shared Sub HomeOption(ByVal number As String, ByVal index As Integer)
        ' Post is used instead of Run; callers then wait for the opened form's variable with
        ' WaitFor.
        Post(Sub()
                 _fHome.txtDestinationNo.Text = number
                 Tap(_fHome.ListBoxCallOption, index)
             End Sub)
    End Sub

    Private Shared Function OpenSms(ByVal open As Action) As frmSMS
        ' Clearing _fSMS first means the wait below can only be met by a form that open creates,
        ' not by one left from an earlier test.
        Run(Sub() _fSMS = Nothing)
        open()
        Assert.True(WaitFor(Function() _fSMS IsNot Nothing AndAlso _fSMS.Visible))
        Return Run(Function() _fSMS)
    End Function

    ''' <summary>Removes the recipients the text icon carries over from the last number used, by their clear icons.</summary>
    Private Shared Sub ClearRecipients(ByVal f As frmSMS)
        ' The loop ends when no picClear0 control remains, so it relies on the next recipient
        ' taking that name after each removal; with nothing carried over it clicks nothing.
        Do While Run(Function() f.pnlRecipients.Controls.ContainsKey("picClear0"))
            Click(Run(Function() f.pnlRecipients.Controls("picClear0")))
        Loop
    End Sub

    Private Shared Sub AddTyped(ByVal f As frmSMS, ByVal number As String)
        Run(Sub() f.txtSMSNumber.Text = number)
        ' The typed text becomes a recipient label: a contact's name when the number is in the
        ' phonebook, otherwise the text itself, as CallAndTextScreensNameAContactsNumber checks.
        Click(f.picEnterRecipient)
    End Sub

    ''' <summary>Sends the typed message and answers the report; waits for the registration check it schedules.</summary>
    Private Shared Function Send(ByVal f As frmSMS, ByVal message As String) As String
        Run(Sub() f.txtMessage.Text = message)
        Click(f.gfbSend)
        Dim report As String = Answer()
        Assert.True(WaitFor(Function() Not _fHome.RegTimer.Enabled AndAlso Not IsRegistering))
        Return report
    End Function

    Private Shared Sub HangUp()
        ' Ends the SIP call directly, then by hand stops the call form's timer, hides that form
        ' and shows the home form.
        Run(Sub() DestroyCall())
        Assert.True(WaitFor(Function() IsCallDisconnected))
        Run(Sub()
                _fCall.TimerCallDuration.Enabled = False
                _fCall.Hide()
                _fHome.Show()
            End Sub)
    End Sub

    <Fact>
    Public Sub ContactsListNarrowsBySearchAndADetailCallsOrTexts()
        SignIn()
        AddContact("Kestrel One", "5550111", home:="5550112")
        AddContact("Kestrel Two", "5550121")
        AddContact("Kettle Pond", "5550131")
        Click(Run(Function() _fHome.picBuddies))
        ' Contacts load on tmrLoadContact, so the loading label stays visible until one Tick fills
        ' the list.
        Assert.True(Run(Function() _fContacts.lblLoading.Visible))
        Tick(Run(Function() _fContacts.tmrLoadContact))
        Dim list As ListBox2 = Run(Function() _fContacts.ListBoxContacts)
        Assert.Contains("Kettle Pond", Texts(list))
        Assert.False(Run(Function() _fContacts.lblLoading.Visible))

        ' Neither an extra letter nor a double quote in the search matches anything, and both show
        ' the no-match label in place of the list.
        For Each search As String In {"kesx", "kes"""}
            Run(Sub() _fContacts.txtSearch.Text = search)
            Assert.Equal("'No matching entries in Phonebook'", Run(Function() _fContacts.lblNoContact.Text))
            Assert.True(Run(Function() _fContacts.lblNoContact.Visible AndAlso Not list.Visible))
        Next
        ' The search ignores case: kes finds both Kestrel entries but not Kettle Pond.
        Run(Sub() _fContacts.txtSearch.Text = "kes")
        Assert.Equal({"Kestrel One", "Kestrel Two"}, Texts(list))
        Assert.True(Run(Function() list.Visible AndAlso Not _fContacts.lblNoContact.Visible))

        Tap(list, 0)
        Assert.Equal("Contact", Run(Function() _fContacts.GetHeader()))
        Assert.Equal("Kestrel One", Run(Function() _fContacts.lblContactName.Text))
        Dim options As ListBox2 = Run(Function() _fContacts.ListBoxContactCallOptions)
        ' The options list each non-empty number, mobile then home, then one Send SMS entry per
        ' number.
        Assert.Equal({"5550111", "5550112", "Send SMS to 5550111", "Send SMS to 5550112"}, Texts(options))

        Run(Sub() _fSMS = Nothing)
        ' Index 3 is Send SMS to 5550112; the SMS form opens with the contact's name as the
        ' recipient and the home number in the label's Tag.
        Tap(options, 3, wait:=False)
        Assert.True(WaitFor(Function() _fSMS IsNot Nothing AndAlso _fSMS.Visible))
        Assert.Equal({"Kestrel One"}, Recipients(Run(Function() _fSMS)))
        Assert.Equal("5550112", Run(Function() CType(_fSMS.pnlRecipients.Controls("lblContact0").Tag, Struct_RecipientDetails).sNumber))
        CloseForm(Run(Function() _fSMS))

        Run(Sub() gCallIntercept = "Use " & BrandName)
        ' Index 0 calls the mobile number over SIP; the call form names the contact and the
        ' contacts form is hidden during the call.
        Assert.Contains("[sip] calling 5550111", Printed(Sub() Tap(options, 0), "[sip] calling 5550111"))
        Assert.Equal("Kestrel One", Run(Function() _fCall.lblCalledParty.Text))
        Assert.False(Run(Function() _fContacts.Visible))
        HangUp()

        Run(Sub() _fContacts.Show())
        ' The first CloseForm only goes back from the detail panel to the list, with the header
        ' reading Contacts; the search is cleared before the second CloseForm closes the form.
        CloseForm(Run(Function() _fContacts))
        Assert.Equal("Contacts", Run(Function() _fContacts.GetHeader()))
        Assert.True(Run(Function() _fContacts.pnlContactList.Visible AndAlso Not _fContacts.pnlCallContact.Visible))
        Run(Sub() _fContacts.txtSearch.Text = "")
        CloseForm(Run(Function() _fContacts))
        Assert.False(Run(Function() _fContacts.Visible))
    End Sub

    <Fact>
    Public Sub SaveToPhonebookAddsAContactThatTheListShows()
        SignIn()
        Run(Sub() _fContactEditor = Nothing)
        ' Home option 1 opens the contact editor with the typed number in its second text box; the
        ' first box takes the name, and the editor's single gradient button saves.
        HomeOption("5550211", 1)
        Assert.True(WaitFor(Function() _fContactEditor IsNot Nothing AndAlso _fContactEditor.Visible))
        Dim editor As frmContactEditor = Run(Function() _fContactEditor)
        Dim boxes() As TextBox = Run(Function() editor.Controls.OfType(Of TextBox).ToArray())
        Assert.Equal("5550211", Run(Function() boxes(1).Text))
        Run(Sub() boxes(0).Text = "Plover Saved")
        Click(Run(Function() editor.Controls.OfType(Of GradientFilledButton).Single()))
        Assert.True(WaitFor(Function() Not editor.Visible))

        Click(Run(Function() _fHome.picBuddies))
        Tick(Run(Function() _fContacts.tmrLoadContact))
        ' The saved contact is found by the first letters of its name and offers only its one
        ' number and that number's SMS entry.
        Run(Sub() _fContacts.txtSearch.Text = "plo")
        Assert.Equal({"Plover Saved"}, Texts(Run(Function() _fContacts.ListBoxContacts)))
        Tap(Run(Function() _fContacts.ListBoxContacts), 0)
        Assert.Equal({"5550211", "Send SMS to 5550211"}, Texts(Run(Function() _fContacts.ListBoxContactCallOptions)))
        CloseForm(Run(Function() _fContacts))
        Run(Sub() _fContacts.txtSearch.Text = "")
        CloseForm(Run(Function() _fContacts))
    End Sub

    <Fact>
    Public Sub TextMessageGoesToEachRecipientAndReportsEach()
        SignIn()
        AddContact("Avocet Sms", "5550311")
        AddContact("Bittern Sms", "5550321")
        AddContact("Curlew Sms", "", home:="5550331")
        ' Home option 2 opens the SMS form with 5550311 already resolved to Avocet Sms.
        Dim f As frmSMS = OpenSms(Sub() HomeOption("5550311", 2))
        Assert.Equal({"Avocet Sms"}, Recipients(f))

        ' With the number box empty, adding a recipient is refused with Enter contact number.
        Click(f.picEnterRecipient, wait:=False)
        Assert.Equal("Enter contact number.", Answer())
        AddTyped(f, "5550399")
        AddTyped(f, "bob")
        ' The phonebook picker leaves out Avocet, already a recipient, and Curlew, which has only
        ' a home number; Bittern is found by its text because the list order is not assumed.
        Click(f.picAddSMSContact)
        Dim contacts() As String = Texts(f.ListBoxContacts)
        Assert.Contains("Bittern Sms", contacts)
        Assert.DoesNotContain("Avocet Sms", contacts)
        Assert.DoesNotContain("Curlew Sms", contacts)
        Tap(f.ListBoxContacts, Array.IndexOf(contacts, "Bittern Sms"))
        Assert.Equal({"Avocet Sms", "5550399", "bob", "Bittern Sms"}, Recipients(f))
        ' picClear1 removes the second recipient, 5550399, and the others keep their order.
        Click(Run(Function() f.pnlRecipients.Controls("picClear1")))
        Assert.Equal({"Avocet Sms", "bob", "Bittern Sms"}, Recipients(f))

        ' Sending with an empty message is refused before anything is sent.
        Click(f.gfbSend, wait:=False)
        Assert.Equal("Message is blank.", Answer())
        Dim report As String = Send(f, "Hello there")
        ' The report has one line per recipient, split on vbCr and sorted so the order in which
        ' results arrive does not matter; phonebook numbers are reported by contact name, and the
        ' typed text bob is reported as a failure.
        Assert.Equal({"Send Avocet Sms successfully", "Send Bittern Sms successfully", "Send bob fail"},
                     report.Split({vbCr}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s).ToArray())
        ' The message is stored once, with every recipient in ToList joined by semicolons in
        ' on-screen order; after the send, both the recipient list and the message box are empty.
        Dim sent As DataRowCollection = Rows("Select ToList From U_SMS Where Text_Body = 'Hello there'")
        Assert.Equal(1, sent.Count)
        Assert.Equal("Avocet Sms;bob;Bittern Sms", sent(0)("ToList"))
        Assert.Empty(Recipients(f))
        Assert.Equal("", Run(Function() f.txtMessage.Text))

        ' With no recipients left, Send is refused with Recipients list is blank.
        Click(f.gfbSend, wait:=False)
        Assert.Equal("Recipients list is blank.", Answer())
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ARepeatedResultCountsOnceAndEachSendCountsAfresh()
        SignIn()
        Dim f As frmSMS = OpenSms(Sub() Click(Run(Function() _fHome.picVoiceMesg)))
        ClearRecipients(f)
        AddTyped(f, "5550611")
        ' A single result comes back as one line ending in vbCr.
        Assert.Equal("Send 5550611 successfully" & vbCr, Send(f, "First of two"))
        AddTyped(f, "5550611")
        AddTyped(f, "5550612")
        Run(Sub() f.txtMessage.Text = "Second of two")
        ' SMSSentEvent is the private field Visual Basic generates for an event named SMSSent;
        ' reading it from pjsipRegistrar.Instance gives the delegate currently attached.
        Dim results As Reflection.FieldInfo = GetType(pjsipRegistrar).GetField("SMSSentEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' In one posted action the send is clicked and an extra 200 OK result for 5550611 is
        ' raised. The report must still name each number once and only one U_SMS row may be
        ' stored, and 5550611 counts again although it succeeded in the first send.
        Post(Sub()
                 Click(f.gfbSend)
                 CType(results.GetValue(pjsipRegistrar.Instance), OnSentSMS)("sip:5550611@" & CurrentRegister.smsServer, 200, "OK")
             End Sub)
        Dim report As String = Answer()
        Assert.Equal({"Send 5550611 successfully", "Send 5550612 successfully"}, report.Split({vbCr}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal(1, Rows("Select * From U_SMS Where Text_Body = 'Second of two'").Count)
        Assert.True(WaitFor(Function() Not _fHome.RegTimer.Enabled AndAlso Not IsRegistering))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ATextSentUnderADayFirstLocaleIsRecordedAtItsSendTime()
        SignIn()
        Dim f As frmSMS = OpenSms(Sub() Click(Run(Function() _fHome.picVoiceMesg)))
        ClearRecipients(f)
        AddTyped(f, "5550711")
        ' The culture is switched only around the send and restored in Finally. Under en-GB a
        ' day-first date such as 03/02 would become 2 March if read month-first, so the stored
        ' Text_Time must still fall on Today.
        Dim original As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            Assert.Equal("Send 5550711 successfully" & vbCr, Send(f, "Dated in Britain"))
        Finally
            Thread.CurrentThread.CurrentCulture = original
        End Try
        Assert.Equal(Today, CDate(Rows("Select Text_Time From U_SMS Where Text_Body = 'Dated in Britain'")(0)(0)).Date)
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub InsertMessageShowsTheNewestFirstAndCopiesItsText()
        SignIn()
        ' Emptying U_SMS makes the history screen show its blank-history message.
        Run(Sub() RunSql("Delete From U_SMS"))
        Dim f As frmSMS = OpenSms(Sub() Click(Run(Function() _fHome.picVoiceMesg)))
        Click(f.gfbInsertMessage)
        Assert.True(Run(Function() f.lblNoTextMsg.Visible))
        Assert.Equal("Text message history is blank.", Run(Function() f.lblNoTextMsg.Text))

        Run(Sub()
                ' The seeded times are month first, since 30 cannot be a month, so Newer One is 2
                ' January 2024 09:05, listed first and shown as 02-Jan-24 09:05 AM.
                RecordMessage("Older One", "Old words", "OUT", "12/30/2023 10:00:00", 9)
                RecordMessage("Newer One", "Fish & chips", "OUT", "01/02/2024 09:05:00", 12)
            End Sub)
        Click(f.picbackInsertText)
        Click(f.gfbInsertMessage)
        Assert.Equal(2, Run(Function() f.ListBoxMesg.Items.Count))
        Tap(f.ListBoxMesg, 0)
        Assert.Equal("Sent: 02-Jan-24 09:05 AM", Run(Function() f.lblSent.Text))
        Assert.Equal("To: Newer One", Run(Function() f.lblToList.Text))
        ' Insert copies the text, ampersand included, into the message box and returns to the
        ' message panel.
        Click(f.gfbInsert)
        Assert.Equal("Fish & chips", Run(Function() f.txtMessage.Text))
        Assert.True(Run(Function() f.pnlMessage.Visible))

        ' Renaming U_SMS makes the history query fail, and the list must then stay hidden; the
        ' table is renamed back in Finally so later tests find it.
        Run(Sub() RunSql("Alter Table U_SMS Rename To U_SMS_Off"))
        Try
            Click(f.gfbInsertMessage)
            Assert.False(Run(Function() f.ListBoxMesg.Visible))
        Finally
            Run(Sub() RunSql("Alter Table U_SMS_Off Rename To U_SMS"))
        End Try
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub CallAndTextScreensNameAContactsNumber()
        SignIn()
        ' Only the work number is dialled, so the name lookup has to cover work numbers; on the
        ' SMS form the same number gets sType Work, while 5550599 stays as typed.
        AddContact("Dunlin Five", "5550511", work:="5550513")
        Run(Sub() gCallIntercept = "Use " & BrandName)
        Printed(Sub() HomeOption("5550513", 0), "[sip] calling 5550513")
        Assert.True(WaitFor(Function() _fCall IsNot Nothing AndAlso _fCall.lblCalledParty.Text = "Dunlin Five"))
        HangUp()

        Dim f As frmSMS = OpenSms(Sub() Click(Run(Function() _fHome.picVoiceMesg)))
        ClearRecipients(f)
        AddTyped(f, "5550513")
        AddTyped(f, "5550599")
        Assert.Equal({"Dunlin Five", "5550599"}, Recipients(f))
        Assert.Equal("Work", Run(Function() CType(f.pnlRecipients.Controls("lblContact0").Tag, Struct_RecipientDetails).sType))
        CloseForm(f)
    End Sub

End Class
