<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim pnlSearchContact As System.Windows.Forms.Panel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSMS))
        Me.txtSearchContact = New System.Windows.Forms.TextBox()
        Me.picSearch = New System.Windows.Forms.PictureBox()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.pnlInsertText = New System.Windows.Forms.Panel()
        Me.lblNoTextMsg = New System.Windows.Forms.Label()
        Me.ListBoxMesg = New OpenNETCF.Windows.Forms.ListBox2()
        Me.picbackInsertText = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSendText = New System.Windows.Forms.Panel()
        Me.pnlAddRecipient = New System.Windows.Forms.Panel()
        Me.picClear = New System.Windows.Forms.PictureBox()
        Me.picEnterRecipient = New System.Windows.Forms.PictureBox()
        Me.picAddSMSContact = New System.Windows.Forms.PictureBox()
        Me.txtSMSNumber = New System.Windows.Forms.TextBox()
        Me.pnlRecipients = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlMessage = New System.Windows.Forms.Panel()
        Me.gfbInsertMessage = New GradientFilledButton()
        Me.gfbClear = New GradientFilledButton()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.gfbSend = New GradientFilledButton()
        Me.gfbMessage = New GradientFilledButton()
        Me.gfbRecipients = New GradientFilledButton()
        Me.pnlContacts = New System.Windows.Forms.Panel()
        Me.lblNoContact = New System.Windows.Forms.Label()
        Me.ListBoxContacts = New OpenNETCF.Windows.Forms.ListBox2()
        Me.picBack = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlMessageDetail = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblToList = New System.Windows.Forms.Label()
        Me.lblSent = New System.Windows.Forms.Label()
        Me.picBackDetail = New System.Windows.Forms.PictureBox()
        Me.gfbInsert = New GradientFilledButton()
        pnlSearchContact = New System.Windows.Forms.Panel()
        pnlSearchContact.SuspendLayout()
        Me.pnlInsertText.SuspendLayout()
        Me.pnlSendText.SuspendLayout()
        Me.pnlAddRecipient.SuspendLayout()
        Me.pnlMessage.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlContacts.SuspendLayout()
        Me.pnlMessageDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSearchContact
        '
        pnlSearchContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        pnlSearchContact.Controls.Add(Me.txtSearchContact)
        pnlSearchContact.Controls.Add(Me.picSearch)
        pnlSearchContact.Location = New System.Drawing.Point(0, 33)
        pnlSearchContact.Name = "pnlSearchContact"
        pnlSearchContact.Size = New System.Drawing.Size(240, 36)
        '
        'txtSearchContact
        '
        Me.txtSearchContact.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSearchContact.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSearchContact.HideSelection = False
        Me.txtSearchContact.Location = New System.Drawing.Point(36, 4)
        Me.txtSearchContact.Multiline = True
        Me.txtSearchContact.Name = "txtSearchContact"
        Me.txtSearchContact.Size = New System.Drawing.Size(196, 28)
        Me.txtSearchContact.TabIndex = 1
        '
        'picSearch
        '
        Me.picSearch.Image = CType(resources.GetObject("picSearch.Image"), System.Drawing.Image)
        Me.picSearch.Location = New System.Drawing.Point(8, 8)
        Me.picSearch.Name = "picSearch"
        Me.picSearch.Size = New System.Drawing.Size(20, 20)
        '
        'pnlInsertText
        '
        Me.pnlInsertText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlInsertText.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlInsertText.Controls.Add(Me.lblNoTextMsg)
        Me.pnlInsertText.Controls.Add(Me.ListBoxMesg)
        Me.pnlInsertText.Controls.Add(Me.picbackInsertText)
        Me.pnlInsertText.Controls.Add(Me.Label1)
        Me.pnlInsertText.Location = New System.Drawing.Point(0, 0)
        Me.pnlInsertText.Name = "pnlInsertText"
        Me.pnlInsertText.Size = New System.Drawing.Size(240, 268)
        Me.pnlInsertText.Visible = False
        '
        'lblNoTextMsg
        '
        Me.lblNoTextMsg.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblNoTextMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNoTextMsg.Location = New System.Drawing.Point(0, 129)
        Me.lblNoTextMsg.Name = "lblNoTextMsg"
        Me.lblNoTextMsg.Size = New System.Drawing.Size(240, 20)
        Me.lblNoTextMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListBoxMesg
        '
        Me.ListBoxMesg.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxMesg.DataSource = Nothing
        Me.ListBoxMesg.DisplayMember = Nothing
        Me.ListBoxMesg.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxMesg.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxMesg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxMesg.ImageList = Nothing
        Me.ListBoxMesg.ItemHeight = 55
        Me.ListBoxMesg.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxMesg.Location = New System.Drawing.Point(0, 42)
        Me.ListBoxMesg.Name = "ListBoxMesg"
        Me.ListBoxMesg.SelectedIndex = -1
        Me.ListBoxMesg.ShowLines = False
        Me.ListBoxMesg.Size = New System.Drawing.Size(240, 275)
        Me.ListBoxMesg.TabIndex = 3
        Me.ListBoxMesg.WrapText = True
        '
        'picbackInsertText
        '
        Me.picbackInsertText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picbackInsertText.Image = CType(resources.GetObject("picbackInsertText.Image"), System.Drawing.Image)
        Me.picbackInsertText.Location = New System.Drawing.Point(0, 0)
        Me.picbackInsertText.Name = "picbackInsertText"
        Me.picbackInsertText.Size = New System.Drawing.Size(20, 20)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(32, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(205, 41)
        Me.Label1.Text = "Choose a sent message to insert"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlSendText
        '
        Me.pnlSendText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlSendText.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlSendText.Controls.Add(Me.pnlAddRecipient)
        Me.pnlSendText.Controls.Add(Me.pnlRecipients)
        Me.pnlSendText.Controls.Add(Me.Label2)
        Me.pnlSendText.Location = New System.Drawing.Point(0, 44)
        Me.pnlSendText.Name = "pnlSendText"
        Me.pnlSendText.Size = New System.Drawing.Size(240, 224)
        Me.pnlSendText.Visible = False
        '
        'pnlAddRecipient
        '
        Me.pnlAddRecipient.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlAddRecipient.Controls.Add(Me.picClear)
        Me.pnlAddRecipient.Controls.Add(Me.picEnterRecipient)
        Me.pnlAddRecipient.Controls.Add(Me.picAddSMSContact)
        Me.pnlAddRecipient.Controls.Add(Me.txtSMSNumber)
        Me.pnlAddRecipient.Location = New System.Drawing.Point(0, 23)
        Me.pnlAddRecipient.Name = "pnlAddRecipient"
        Me.pnlAddRecipient.Size = New System.Drawing.Size(240, 36)
        '
        'picClear
        '
        Me.picClear.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picClear.Image = CType(resources.GetObject("picClear.Image"), System.Drawing.Image)
        Me.picClear.Location = New System.Drawing.Point(4, 8)
        Me.picClear.Name = "picClear"
        Me.picClear.Size = New System.Drawing.Size(20, 20)
        '
        'picEnterRecipient
        '
        Me.picEnterRecipient.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picEnterRecipient.Image = CType(resources.GetObject("picEnterRecipient.Image"), System.Drawing.Image)
        Me.picEnterRecipient.Location = New System.Drawing.Point(188, 8)
        Me.picEnterRecipient.Name = "picEnterRecipient"
        Me.picEnterRecipient.Size = New System.Drawing.Size(20, 20)
        '
        'picAddSMSContact
        '
        Me.picAddSMSContact.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picAddSMSContact.Image = CType(resources.GetObject("picAddSMSContact.Image"), System.Drawing.Image)
        Me.picAddSMSContact.Location = New System.Drawing.Point(212, 8)
        Me.picAddSMSContact.Name = "picAddSMSContact"
        Me.picAddSMSContact.Size = New System.Drawing.Size(20, 20)
        '
        'txtSMSNumber
        '
        Me.txtSMSNumber.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtSMSNumber.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSMSNumber.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSMSNumber.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtSMSNumber.ForeColor = System.Drawing.Color.Black
        Me.txtSMSNumber.Location = New System.Drawing.Point(36, 4)
        Me.txtSMSNumber.Multiline = True
        Me.txtSMSNumber.Name = "txtSMSNumber"
        Me.txtSMSNumber.Size = New System.Drawing.Size(144, 28)
        Me.txtSMSNumber.TabIndex = 1
        '
        'pnlRecipients
        '
        Me.pnlRecipients.AutoScroll = True
        Me.pnlRecipients.BackColor = System.Drawing.Color.White
        Me.pnlRecipients.Location = New System.Drawing.Point(0, 59)
        Me.pnlRecipients.Name = "pnlRecipients"
        Me.pnlRecipients.Size = New System.Drawing.Size(240, 165)
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 224)
        Me.Label2.Text = "Enter name or number"
        '
        'pnlMessage
        '
        Me.pnlMessage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlMessage.Controls.Add(Me.gfbInsertMessage)
        Me.pnlMessage.Controls.Add(Me.gfbClear)
        Me.pnlMessage.Controls.Add(Me.txtMessage)
        Me.pnlMessage.Location = New System.Drawing.Point(0, 44)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(240, 224)
        '
        'gfbInsertMessage
        '
        Me.gfbInsertMessage.EndColor = System.Drawing.Color.DimGray
        Me.gfbInsertMessage.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbInsertMessage.ForeColor = System.Drawing.Color.White
        Me.gfbInsertMessage.Location = New System.Drawing.Point(98, 108)
        Me.gfbInsertMessage.Name = "gfbInsertMessage"
        Me.gfbInsertMessage.Size = New System.Drawing.Size(141, 36)
        Me.gfbInsertMessage.StartColor = System.Drawing.Color.LightGray
        Me.gfbInsertMessage.TabIndex = 6
        Me.gfbInsertMessage.Text = "Insert message"
        '
        'gfbClear
        '
        Me.gfbClear.EndColor = System.Drawing.Color.DimGray
        Me.gfbClear.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbClear.ForeColor = System.Drawing.Color.White
        Me.gfbClear.Location = New System.Drawing.Point(2, 108)
        Me.gfbClear.Name = "gfbClear"
        Me.gfbClear.Size = New System.Drawing.Size(95, 36)
        Me.gfbClear.StartColor = System.Drawing.Color.LightGray
        Me.gfbClear.TabIndex = 6
        Me.gfbClear.Text = "Clear"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(0, 2)
        Me.txtMessage.MaxLength = 1000
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(240, 104)
        Me.txtMessage.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlButtons.Controls.Add(Me.gfbSend)
        Me.pnlButtons.Controls.Add(Me.gfbMessage)
        Me.pnlButtons.Controls.Add(Me.gfbRecipients)
        Me.pnlButtons.Location = New System.Drawing.Point(0, 0)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(240, 44)
        '
        'gfbSend
        '
        Me.gfbSend.EndColor = System.Drawing.Color.DimGray
        Me.gfbSend.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbSend.ForeColor = System.Drawing.Color.White
        Me.gfbSend.Location = New System.Drawing.Point(174, 4)
        Me.gfbSend.Name = "gfbSend"
        Me.gfbSend.Size = New System.Drawing.Size(65, 36)
        Me.gfbSend.StartColor = System.Drawing.Color.LightGray
        Me.gfbSend.TabIndex = 6
        Me.gfbSend.Text = "Send"
        '
        'gfbMessage
        '
        Me.gfbMessage.EndColor = System.Drawing.Color.DimGray
        Me.gfbMessage.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbMessage.ForeColor = System.Drawing.Color.White
        Me.gfbMessage.Location = New System.Drawing.Point(98, 4)
        Me.gfbMessage.Name = "gfbMessage"
        Me.gfbMessage.Size = New System.Drawing.Size(75, 36)
        Me.gfbMessage.StartColor = System.Drawing.Color.LightGray
        Me.gfbMessage.TabIndex = 6
        Me.gfbMessage.Text = "Message"
        '
        'gfbRecipients
        '
        Me.gfbRecipients.EndColor = System.Drawing.Color.DimGray
        Me.gfbRecipients.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbRecipients.ForeColor = System.Drawing.Color.White
        Me.gfbRecipients.Location = New System.Drawing.Point(2, 4)
        Me.gfbRecipients.Name = "gfbRecipients"
        Me.gfbRecipients.Size = New System.Drawing.Size(95, 36)
        Me.gfbRecipients.StartColor = System.Drawing.Color.LightGray
        Me.gfbRecipients.TabIndex = 3
        Me.gfbRecipients.Text = "Recipients"
        '
        'pnlContacts
        '
        Me.pnlContacts.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlContacts.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlContacts.Controls.Add(pnlSearchContact)
        Me.pnlContacts.Controls.Add(Me.lblNoContact)
        Me.pnlContacts.Controls.Add(Me.ListBoxContacts)
        Me.pnlContacts.Controls.Add(Me.picBack)
        Me.pnlContacts.Controls.Add(Me.Label3)
        Me.pnlContacts.Location = New System.Drawing.Point(0, 0)
        Me.pnlContacts.Name = "pnlContacts"
        Me.pnlContacts.Size = New System.Drawing.Size(240, 268)
        Me.pnlContacts.Visible = False
        '
        'lblNoContact
        '
        Me.lblNoContact.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblNoContact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNoContact.Location = New System.Drawing.Point(0, 141)
        Me.lblNoContact.Name = "lblNoContact"
        Me.lblNoContact.Size = New System.Drawing.Size(240, 20)
        Me.lblNoContact.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListBoxContacts
        '
        Me.ListBoxContacts.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxContacts.DataSource = Nothing
        Me.ListBoxContacts.DisplayMember = Nothing
        Me.ListBoxContacts.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxContacts.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxContacts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxContacts.ImageList = Nothing
        Me.ListBoxContacts.ItemHeight = 30
        Me.ListBoxContacts.LineColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxContacts.Location = New System.Drawing.Point(0, 69)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.SelectedIndex = -1
        Me.ListBoxContacts.ShowLines = False
        Me.ListBoxContacts.Size = New System.Drawing.Size(240, 210)
        Me.ListBoxContacts.TabIndex = 3
        Me.ListBoxContacts.WrapText = False
        '
        'picBack
        '
        Me.picBack.Image = CType(resources.GetObject("picBack.Image"), System.Drawing.Image)
        Me.picBack.Location = New System.Drawing.Point(210, 0)
        Me.picBack.Name = "picBack"
        Me.picBack.Size = New System.Drawing.Size(20, 20)
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 268)
        Me.Label3.Text = "Choose a recipient"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 260)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 1)
        '
        'pnlMessageDetail
        '
        Me.pnlMessageDetail.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlMessageDetail.BackColor = System.Drawing.Color.Black
        Me.pnlMessageDetail.Controls.Add(Me.PictureBox1)
        Me.pnlMessageDetail.Controls.Add(Me.lblText)
        Me.pnlMessageDetail.Controls.Add(Me.lblToList)
        Me.pnlMessageDetail.Controls.Add(Me.lblSent)
        Me.pnlMessageDetail.Controls.Add(Me.picBackDetail)
        Me.pnlMessageDetail.Controls.Add(Me.gfbInsert)
        Me.pnlMessageDetail.Location = New System.Drawing.Point(0, 0)
        Me.pnlMessageDetail.Name = "pnlMessageDetail"
        Me.pnlMessageDetail.Size = New System.Drawing.Size(240, 268)
        Me.pnlMessageDetail.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 104)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 1)
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblText.ForeColor = System.Drawing.Color.White
        Me.lblText.Location = New System.Drawing.Point(0, 106)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(240, 115)
        '
        'lblToList
        '
        Me.lblToList.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblToList.ForeColor = System.Drawing.Color.White
        Me.lblToList.Location = New System.Drawing.Point(3, 68)
        Me.lblToList.Name = "lblToList"
        Me.lblToList.Size = New System.Drawing.Size(231, 35)
        '
        'lblSent
        '
        Me.lblSent.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSent.ForeColor = System.Drawing.Color.White
        Me.lblSent.Location = New System.Drawing.Point(2, 40)
        Me.lblSent.Name = "lblSent"
        Me.lblSent.Size = New System.Drawing.Size(231, 25)
        '
        'picBackDetail
        '
        Me.picBackDetail.Image = CType(resources.GetObject("picBackDetail.Image"), System.Drawing.Image)
        Me.picBackDetail.Location = New System.Drawing.Point(3, 2)
        Me.picBackDetail.Name = "picBackDetail"
        Me.picBackDetail.Size = New System.Drawing.Size(20, 20)
        '
        'gfbInsert
        '
        Me.gfbInsert.EndColor = System.Drawing.Color.DimGray
        Me.gfbInsert.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbInsert.ForeColor = System.Drawing.Color.White
        Me.gfbInsert.Location = New System.Drawing.Point(160, 2)
        Me.gfbInsert.Name = "gfbInsert"
        Me.gfbInsert.Size = New System.Drawing.Size(72, 36)
        Me.gfbInsert.StartColor = System.Drawing.Color.LightGray
        Me.gfbInsert.TabIndex = 6
        Me.gfbInsert.Text = "Insert"
        '
        'frmSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlContacts)
        Me.Controls.Add(Me.pnlSendText)
        Me.Controls.Add(Me.pnlInsertText)
        Me.Controls.Add(Me.pnlMessageDetail)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlMessage)
        Me.Controls.Add(Me.Panel1)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmSMS"
        pnlSearchContact.ResumeLayout(False)
        Me.pnlInsertText.ResumeLayout(False)
        Me.pnlSendText.ResumeLayout(False)
        Me.pnlAddRecipient.ResumeLayout(False)
        Me.pnlMessage.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlContacts.ResumeLayout(False)
        Me.pnlMessageDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlInsertText As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlSendText As System.Windows.Forms.Panel
    Friend WithEvents pnlRecipients As System.Windows.Forms.Panel
    Friend WithEvents picClear As System.Windows.Forms.PictureBox
    Friend WithEvents picAddSMSContact As System.Windows.Forms.PictureBox
    Friend WithEvents txtSMSNumber As System.Windows.Forms.TextBox
    Friend WithEvents picEnterRecipient As System.Windows.Forms.PictureBox
    Friend WithEvents pnlAddRecipient As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Private WithEvents pnlContacts As System.Windows.Forms.Panel
    Friend WithEvents picSearch As System.Windows.Forms.PictureBox
    Friend WithEvents txtSearchContact As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picBack As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMessageDetail As System.Windows.Forms.Panel
    Friend WithEvents lblSent As System.Windows.Forms.Label
    Friend WithEvents lblToList As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents picBackDetail As System.Windows.Forms.PictureBox
    Friend WithEvents picbackInsertText As System.Windows.Forms.PictureBox
    Friend WithEvents ListBoxMesg As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents ListBoxContacts As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents lblNoContact As System.Windows.Forms.Label
    Friend WithEvents lblNoTextMsg As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gfbRecipients As GradientFilledButton
    Friend WithEvents gfbMessage As GradientFilledButton
    Friend WithEvents gfbSend As GradientFilledButton
    Friend WithEvents gfbClear As GradientFilledButton
    Friend WithEvents gfbInsertMessage As GradientFilledButton
    Friend WithEvents gfbInsert As GradientFilledButton
End Class
