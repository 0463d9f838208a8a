' Lists Pocket Outlook contacts, narrows them by a first-name prefix as the user types, and turns
' a tapped contact into a list of call and SMS options. Loading is deferred: Load starts a timer,
' and its first tick calls InitializeListBox, which reopens the Outlook session, queries the
' contacts (restricted when there is search text) and binds them to the owner-drawn list. Tapping
' a contact swaps the list panel for the call panel and fills it from SearchContacts, which stores
' the options in sReturn and their labels in sNumberType; the option tap handler reads the same
' fields back by index. The window title doubles as the screen state that the Closing handler
' checks.
Imports System.ComponentModel 'For cancel event args
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Microsoft.WindowsMobile.PocketOutlook


Public Class frmContacts

    ''' <summary>
    ''' Replaced with a new session on every InitializeListBox call, after the old one is disposed.
    ''' </summary>
    Dim outlookSession As OutlookSession
    Dim SelContact As Contact ' Our Contacts
    ''' <summary>
    ''' The collection the contact list box is bound to. SearchContacts indexes it with the list
    ''' box's selected index, so the two must come from the same load.
    ''' </summary>
    Private ContactColl As ContactCollection
    Private ContactCollObj As Collection
    ''' <summary>
    ''' Used by both list draw handlers for item text.
    ''' </summary>
    Private m_itemTitleFont As Font = New Font(FontUsed, 13, FontStyle.Regular)
    Private m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    ''' <summary>
    ''' Measured from whichever item is drawn first in either list, and kept from then on because it
    ''' is only set while it is still 0.
    ''' </summary>
    Private m_TitleHeight As Integer = 0
    ''' <summary>
    ''' Number of phone numbers found by the last SearchContacts call. It is half the length of
    ''' sReturn, and it maps an SMS row back to its number type.
    ''' </summary>
    Private iCallOptionCount As Short
    ''' <summary>
    ''' Options for the selected contact: the first iCallOptionCount entries are bare numbers, and
    ''' the rest are the same numbers prefixed with "Send SMS to ".
    ''' </summary>
    Private sReturn(0) As String
    Private sReturnType() As String
    Private bCallPlaced As Boolean = False

    ''' <summary>
    ''' True only after a load that found at least one contact, so taps on an empty or loading list
    ''' are ignored.
    ''' </summary>
    Private IsLoaded As Boolean = False

    ''' <summary>
    ''' Label per phone slot, parallel to the first half of sReturn. It has 11 slots for the 10
    ''' kinds of number SearchContacts checks.
    ''' </summary>
    Private sNumberType(10) As String
    Private nNumberType As Integer = 0
    Private strContactName As String

    Private Sub frmContacts_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Both branches cancel the close. With the "Contacts" title the form is only hidden. From the
    ''' single-contact screen the close acts as a back step to the list.
    ''' </summary>
    Private Sub frmContacts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If GetHeader() = "Contacts" Then
            _fContacts.Hide()
            e.Cancel = True
        Else
            pnlCallContact.Visible = False
            pnlContactList.Visible = True
            SetHeader("Contacts")
            e.Cancel = True
        End If
    End Sub

    Private Sub frmContacts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' bCallPlaced is set after a call was placed from here. The first focus afterwards hands
        ' focus on to the call window, once.
        If bCallPlaced AndAlso Not _fCall Is Nothing Then
            _fCall.Focus()
            bCallPlaced = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the loading label and leaves the list to the timer, so the form can appear before the
    ''' contact query runs.
    ''' </summary>
    Private Sub frmContacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        picChat.Visible = False
        tmrLoadContact.Enabled = True
        tmrLoadContact.Interval = 500
        ListBoxContacts.Visible = False
        lblLoading.Visible = True

    End Sub

    ''' <summary>
    ''' Rebuilds the contact list from scratch on the first timer tick and on every change to the
    ''' search text.
    ''' </summary>
    Public Sub InitializeListBox()
        Dim sSelectSQL As String
        Dim sStartPart As String
        Dim sEndPart As String

        pnlCallContact.Visible = False
        pnlContactList.Visible = True
        txtSearch.Focus()

        ' Each load closes the old session, opens a fresh one and unbinds the list before the old
        ' collection is dropped.
        If Not outlookSession Is Nothing Then
            outlookSession.Dispose()
        End If
        outlookSession = Nothing
        outlookSession = New OutlookSession
        If Not ContactCollObj Is Nothing Then
            ContactCollObj.Clear()
        End If
        ListBoxContacts.DataSource = Nothing
        ContactCollObj = Nothing
        ContactCollObj = New Collection

        LogDebug("InitializeListBox() START")
        IsLoaded = False

        Dim sStartChar As Char
        Dim nChar As Integer

        sSelectSQL = ""
        sEndPart = ""
        sStartPart = ""
        ' With a one-character search such as "a", sStartPart is empty and the range becomes "a"
        ' to "b".
        If txtSearch.Text <> "" Then
            ' Prefix search as a range. For "ann" the last char 'n' becomes 'o', giving FirstName
            ' >= "ann" AND < "ano", and the same again in upper case. A quote in the search text is
            ' doubled inside the quotes.
            sStartPart = txtSearch.Text.Substring(0, txtSearch.Text.Length - 1)
            nChar = Asc(txtSearch.Text.Substring(txtSearch.Text.Length - 1)) + 1
            sStartChar = Chr(nChar)
            sEndPart = sStartChar.ToString
            sSelectSQL = "([FirstName] >= """ & Replace(txtSearch.Text, """", """""") & """"
            sSelectSQL = sSelectSQL & " AND [FirstName] < """ & Replace(sStartPart & sEndPart, """", """""") & """)"
            sSelectSQL = sSelectSQL & " OR ([FirstName] >= """ & Replace(txtSearch.Text.ToUpper, """", """""") & """"
            sSelectSQL = sSelectSQL & " AND [FirstName] < """ & Replace(sStartPart.ToUpper & sEndPart.ToUpper, """", """""") & """)"
        End If
        ' When the filter matches nothing, the no-match label replaces the list and IsLoaded stays
        ' False.
        ListBoxContacts.Items.Clear()
        'Fill Listbox with Contacts
        '-------------------------------------------------
        If txtSearch.Text <> "" Then
            ' Only FirstName is matched, in the typed case and in upper case. The list still shows
            ' FileAs.
            ContactColl = outlookSession.Contacts.Items.Restrict(sSelectSQL)
        Else
            ContactColl = outlookSession.Contacts.Items
        End If

        ListBoxContacts.DataSource = ContactColl
        ListBoxContacts.DisplayMember = "FileAs"
        If ListBoxContacts.Items.Count = 0 Then
            ListBoxContacts.Visible = False
            lblNoContact.Text = "'No matching entries in Phonebook'"
            lblNoContact.Visible = True
        Else
            ListBoxContacts.Visible = True
            lblNoContact.Text = ""
            lblNoContact.Visible = False
            ' No row is preselected, so the first tap on a row raises MouseUp with a real
            ' selection.
            ListBoxContacts.SelectedIndex = -1
            IsLoaded = True

        End If
        lblLoading.Visible = False
        LogDebug("InitializeListBox() END")

    End Sub


    ''' <summary>
    ''' Every keystroke triggers a full reload. The caret is then put back at the end so typing
    ''' continues to append.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        InitializeListBox()
        txtSearch.Focus()
        txtSearch.SelectionStart = txtSearch.Text.Length
        txtSearch.SelectionLength = 0
    End Sub


    Public Sub New()


        MyBase.New()



        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' The form height is the working area minus 26 pixels, or minus 55 on screens taller than
        ' 700. For example, a 588 pixel working area gives 562.
        Dim screens As Screen = Screen.PrimaryScreen
        Dim nMinusVal As Integer = 26
        Dim nBottomMargin As Integer = 4
        If screens.WorkingArea.Height > 700 Then
            nMinusVal = 55
            nBottomMargin = 7
        End If

        Dim itemp As Integer = screens.WorkingArea.Height - nMinusVal
        Me.Height = itemp

        ' The bottom bar image sits at the bottom of the form. The five icons follow it left to
        ' right, 5 pixels apart, with their bottoms nBottomMargin pixels above the bar's bottom.
        PictureBox1.Location = New System.Drawing.Point(0, itemp - PictureBox1.Height)
        picHome.Location = New System.Drawing.Point(4, PictureBox1.Bottom - picHome.Height - nBottomMargin)
        picBuddies.Location = New System.Drawing.Point(picHome.Right + 5, PictureBox1.Bottom - picBuddies.Height - nBottomMargin)
        picServices.Location = New System.Drawing.Point(picBuddies.Right + 5, PictureBox1.Bottom - picServices.Height - nBottomMargin)
        picSettings.Location = New System.Drawing.Point(picServices.Right + 5, PictureBox1.Bottom - picSettings.Height - nBottomMargin)
        picChat.Location = New System.Drawing.Point(picSettings.Right + 5, PictureBox1.Bottom - picChat.Height - nBottomMargin)

        ' The contact panel, and the list inside it, fill the space down to 10 pixels above the
        ' bottom bar.
        pnlContactList.Height = PictureBox1.Top - pnlContactList.Top - 10
        ListBoxContacts.Height = pnlContactList.Height

        ' Centres the loading label in the panel. The "/" results are Double and are converted to
        ' Integer on assignment.
        lblLoading.Top = pnlContactList.ClientRectangle.Height / 2 - lblLoading.Height / 2
        lblLoading.Left = pnlContactList.ClientRectangle.Width / 2 - lblLoading.Width / 2
        ' Sets the title that GetHeader reads back as "Contacts", the list-screen state.
        Me.Text = BrandName & " Contacts"
    End Sub


    Private Sub picHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHome.Click
        _fHome.Show()
        _fHome.Activate()
    End Sub

    Private Sub picServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picServices.Click
        'Show Services window
        If _fServices Is Nothing Then
            _fServices = New frmServices
            _fServices.Show()
        Else
            _fServices.Show()
            _fServices.Activate()
        End If
    End Sub

    Private Sub picSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSettings.Click
        'Show Settings Window
        If _fSettings Is Nothing Then
            _fSettings = New frmSettings
            _fSettings.Show()
        Else
            _fSettings.Show()
        End If
    End Sub


    ''' <summary>
    ''' Draws one contact row: a gray background when selected or dark otherwise, then the name and
    ''' DrawLine.
    ''' </summary>
    Private Sub ListBoxContacts_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxContacts.DrawItem
        Dim imageAttr As New ImageAttributes()
        Dim imgNumber As Bitmap
        Dim separator As Bitmap
        Dim deltaX As Integer
        Dim deltaY As Integer
        Dim strName As String
        deltaX = 3
        deltaY = 3
        strName = ""
        e.Graphics.SetClip(e.Bounds)
        If ListBoxContacts.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If
        strName = ListBoxContacts.Items(e.Index).Text
        ' Stands in for an icon. Its width of 1 puts the name at Left + 3 + 1 + 10 = 14 pixels.
        imgNumber = New Bitmap(1, 1)
        separator = New Bitmap(sAppPath & "/Images/list_separator_line.png")
        Dim nColor As Color = imgNumber.GetPixel(0, 0)
        imageAttr.SetColorKey(nColor, nColor)
        ' Sized from the font, so a measurement made here also holds for rows in the call-option
        ' list.
        If m_TitleHeight = 0 Then
            m_TitleHeight = CType(e.Graphics.MeasureString(strName, m_itemTitleFont).Height, Integer)

        End If
        If e.Index <= ListBoxContacts.Items.Count - 1 Then
            e.Graphics.DrawString(strName, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + deltaX + imgNumber.Width + 10, e.Bounds.Top + deltaY)

            DrawLine(e)
        End If
        e.Graphics.ResetClip()
        imgNumber.Dispose()
        separator.Dispose()
        imageAttr.Dispose()

    End Sub


    ''' <summary>
    ''' Opens the single-contact screen for the tapped row and fills the option list from
    ''' SearchContacts.
    ''' </summary>
    Private Sub ListBoxContacts_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxContacts.MouseUp

        If IsLoaded = True AndAlso ListBoxContacts.SelectedIndex >= 0 Then

            SetHeader("Contact")
            pnlContactList.Visible = False
            pnlCallContact.Visible = True
            lblContactName.Text = ListBoxContacts.Items(ListBoxContacts.SelectedIndex).Text
            ListBoxContactCallOptions.Items.Clear()
            ' Passes the list index straight through to SearchContacts, which uses it on
            ' ContactColl.
            Dim sResult() As String = SearchContacts(ListBoxContacts.SelectedIndex)
            ' Binds only when at least one number was found, and hides the list when it is empty.
            If iCallOptionCount > 0 Then
                ListBoxContactCallOptions.DataSource = sResult
            End If
            If ListBoxContactCallOptions.Items.Count = 0 Then
                ListBoxContactCallOptions.Visible = False
            Else
                ListBoxContactCallOptions.Visible = True
                ListBoxContactCallOptions.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The title is BrandName, a space and the screen name. GetHeader strips that prefix again, and
    ''' the Closing handler compares the result.
    ''' </summary>
    Public Sub SetHeader(ByVal sHeader As String)
        Me.Text = BrandName & " " & sHeader
    End Sub

    Public Function GetHeader() As String
        Return Replace(Me.Text, BrandName & " ", "")
    End Function

    ''' <summary>
    ''' Collects the selected contact's non-empty numbers in the fixed order Mobile, Work, Home,
    ''' Work2, Home2, Company, Pager, Car, Assistant, Radio. It returns them followed by an SMS
    ''' entry for each. For example, Mobile "m" and Home "h" give {"m", "h", "Send SMS to m", "Send
    ''' SMS to h"}, with sNumberType(0) = "Mobile" and sNumberType(1) = "Home".
    ''' </summary>
    Public Function SearchContacts(ByVal nSelIndex As Integer) As String()

        Dim ArrayNumber(10) As String
        Dim bEmailExist As Boolean = False
        ' Reset here so the counts below start at slot 0. If the item is Nothing, the array from
        ' the previous call is returned as it is.
        SelContact = CType(ContactColl.Item(nSelIndex), Contact)
        iCallOptionCount = 0

        'Fill with all telephone numbers
        If SelContact Is Nothing = False Then
            strContactName = SelContact.FileAs
            If SelContact.MobileTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.MobileTelephoneNumber
                sNumberType(iCallOptionCount) = "Mobile"
                iCallOptionCount += 1
                bEmailExist = True
            End If
            If SelContact.BusinessTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.BusinessTelephoneNumber
                sNumberType(iCallOptionCount) = "Work"
                iCallOptionCount += 1
            End If
            If SelContact.HomeTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.HomeTelephoneNumber
                sNumberType(iCallOptionCount) = "Home"
                iCallOptionCount += 1
            End If
            If SelContact.Business2TelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.Business2TelephoneNumber
                sNumberType(iCallOptionCount) = "Work2"
                iCallOptionCount += 1
            End If
            If SelContact.Home2TelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.Home2TelephoneNumber
                sNumberType(iCallOptionCount) = "Home2"
                iCallOptionCount += 1
            End If
            If SelContact.CompanyTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.CompanyTelephoneNumber
                sNumberType(iCallOptionCount) = "Company"
                iCallOptionCount += 1
            End If
            If SelContact.PagerNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.PagerNumber
                sNumberType(iCallOptionCount) = "Pager"
                iCallOptionCount += 1
            End If
            If SelContact.CarTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.CarTelephoneNumber
                sNumberType(iCallOptionCount) = "Car"
                iCallOptionCount += 1
            End If
            If SelContact.AssistantTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.AssistantTelephoneNumber
                sNumberType(iCallOptionCount) = "Assistant"
                iCallOptionCount += 1
            End If
            If SelContact.RadioTelephoneNumber <> "" Then
                ArrayNumber(iCallOptionCount) = SelContact.RadioTelephoneNumber
                sNumberType(iCallOptionCount) = "Radio"
                iCallOptionCount += 1
            End If
            ' Sized to 2 × count. With no numbers this gives ReDim sReturn(-1), an empty array.
            ReDim sReturn(iCallOptionCount * 2 - 1)

            Dim i As Integer
            For i = 0 To iCallOptionCount - 1

                sReturn(i) = ArrayNumber(i)

            Next
            Dim j As Integer
            For j = iCallOptionCount To iCallOptionCount * 2 - 1

                sReturn(j) = "Send SMS to " & ArrayNumber(j - iCallOptionCount)
            Next
        End If

        Return sReturn

    End Function

    ''' <summary>
    ''' Draws one option row. Rows containing "to" are SMS entries and get the SMS icon. Other rows
    ''' are bare numbers, drawn as "Call &lt;label&gt; &lt;number&gt;" with the call icon, and
    ''' sNumberType is indexed by the row because call rows come first.
    ''' </summary>
    Private Sub ListBoxContactCallOptions_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxContactCallOptions.DrawItem
        Dim imageAttr As New ImageAttributes()
        Dim imgNumber As Bitmap
        Dim separator As Bitmap
        Dim DrawArea As Rectangle
        Dim deltaX As Integer
        Dim deltaY As Integer
        Dim strNumber As String
        Dim strName As String
        Dim i As Integer
        deltaX = 3
        deltaY = 3
        strNumber = ""
        e.Graphics.SetClip(e.Bounds)
        If ListBoxContactCallOptions.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If
        strName = ListBoxContactCallOptions.Items(e.Index).Text
        i = strName.IndexOf("to")
        If i <> -1 Then
            strNumber = ListBoxContactCallOptions.Items(e.Index).Text
            imgNumber = New Bitmap(sAppPath & "/Images/list_sms" & sVGA & ".png")
        Else
            strNumber = "Call " & sNumberType(e.Index) & " " & ListBoxContactCallOptions.Items(e.Index).Text
            imgNumber = New Bitmap(sAppPath & "/Images/list_call" & sVGA & ".png")
        End If
        separator = New Bitmap(sAppPath & "/Images/list_separator_line.png")
        ' The colour of the icon's top-left pixel is made transparent when the icon is drawn.
        Dim nColor As Color = imgNumber.GetPixel(0, 0)
        imageAttr.SetColorKey(nColor, nColor)
        If m_TitleHeight = 0 Then
            m_TitleHeight = CType(e.Graphics.MeasureString(strNumber, m_itemTitleFont).Height, Integer)

        End If
        If e.Index <= ListBoxContactCallOptions.Items.Count - 1 Then
            ' The icon is drawn at 3 pixels from the row's top-left corner. The text starts 10
            ' pixels to the right of the icon.
            DrawArea = New Rectangle(e.Bounds.Left + deltaX, e.Bounds.Top + deltaY, imgNumber.Width, imgNumber.Height)
            e.Graphics.DrawImage(imgNumber, DrawArea, 0, 0, imgNumber.Width, imgNumber.Height, GraphicsUnit.Pixel, imageAttr)
            e.Graphics.DrawString(strNumber, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + deltaX + imgNumber.Width + 10, e.Bounds.Top + deltaY)

            DrawLine(e)
        End If
        e.Graphics.ResetClip()
        imgNumber.Dispose()
        separator.Dispose()
        imageAttr.Dispose()

    End Sub


    ''' <summary>
    ''' Acts only for a registered user with a row selected. SMS rows open the SMS form; number rows
    ''' hide this form and start a call.
    ''' </summary>
    Private Sub ListBoxContactCallOptions_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxContactCallOptions.MouseUp
        If modPublic.IsUserRegistered AndAlso ListBoxContactCallOptions.SelectedIndex >= 0 Then
            bNewIncomingCall = False
            bHomeHided = False
            ' Finds the "Send SMS to " prefix. For "Send SMS to 555", IndexOf gives 9, the
            ' substring from 11 is " 555", and Trim leaves "555".
            Dim nSMSIndex As Integer = sReturn(ListBoxContactCallOptions.SelectedIndex).IndexOf("to")
            If nSMSIndex <> -1 Then
                'Call SMS Window
                _fHome.sNumberToCall = sReturn(ListBoxContactCallOptions.SelectedIndex).Substring(nSMSIndex + 2, sReturn(ListBoxContactCallOptions.SelectedIndex).Length - (nSMSIndex + 2)).Trim
                _fSMS = New frmSMS
                _fSMS.sRecipientName = strContactName
                ' SMS rows sit iCallOptionCount places after their number, so subtracting the
                ' count gives that number's label slot.
                _fSMS.sNumberType = sNumberType(ListBoxContactCallOptions.SelectedIndex - iCallOptionCount)
                _fSMS.ShowDialog()
            Else
                ' The contacts form is hidden before the call window opens. bCallPlaced makes the next
                ' focus here pass straight on to that window.
                _fContacts.Hide()
                _fHome.sNumberToCall = sReturn(ListBoxContactCallOptions.SelectedIndex)
                'Show call window
                CreateCall(_fHome.sNumberToCall, strContactName)
                bCallPlaced = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sorts col in place between two indices, comparing FileAs in lower case around a middle
    ''' pivot. The indices follow the Collection's own indexing, which starts at 1 for a VB
    ''' Collection.
    ''' </summary>
    Public Sub QuickSortCollection(ByRef col As Collection, ByVal aLoIdx As Integer, ByVal aHiIdx As Integer)

        Dim lIdx As Integer = aLoIdx
        Dim rIdx As Integer = aHiIdx

        Dim Cont1 As Contact = CType(col.Item((lIdx + rIdx) \ 2), Contact)
        Dim pivot As String = Cont1.FileAs.ToLower

        ' Both scans stop at an item that is not on the pivot's correct side, and the two items
        ' are then swapped.
        While lIdx <= rIdx

            Dim Cont2 As Contact = CType(col.Item(lIdx), Contact)
            Dim pstr1 As String = Cont2.FileAs.ToLower
            Do While pstr1 < pivot
                lIdx += 1
                Cont2 = CType(col.Item(lIdx), Contact)
                pstr1 = Cont2.FileAs.ToLower
            Loop

            Dim Cont3 As Contact = CType(col.Item(rIdx), Contact)
            Dim pstr2 As String = Cont3.FileAs.ToLower

            Do While pstr2 > pivot
                rIdx -= 1
                Cont3 = CType(col.Item(rIdx), Contact)
                pstr2 = Cont3.FileAs.ToLower
            Loop

            If lIdx <= rIdx Then
                ' A swap is done by removing an item and adding the other one before that same
                ' position. This puts Cont3 at lIdx and then Cont2 at rIdx.
                col.Remove(lIdx)
                col.Add(Cont3, , lIdx)
                col.Remove(rIdx)
                col.Add(Cont2, , rIdx)
                lIdx += 1
                rIdx -= 1
            End If
        End While

        ' Recurses into each side that still holds more than one item once the scans have crossed.
        If lIdx < aHiIdx Then QuickSortCollection(col, lIdx, aHiIdx)
        If rIdx > aLoIdx Then QuickSortCollection(col, aLoIdx, rIdx)
    End Sub

    ''' <summary>
    ''' The timer is disabled first, so the 500 ms tick loads the list only once.
    ''' </summary>
    Private Sub tmrLoadContact_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoadContact.Tick
        tmrLoadContact.Enabled = False
        InitializeListBox()
    End Sub
End Class
