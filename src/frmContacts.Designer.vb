<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmContacts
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContacts))
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.lblNoContact = New System.Windows.Forms.Label
        Me.pnlContactList = New System.Windows.Forms.Panel
        Me.ListBoxContacts = New OpenNETCF.Windows.Forms.ListBox2
        Me.lblLoading = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.picHome = New System.Windows.Forms.PictureBox
        Me.picBuddies = New System.Windows.Forms.PictureBox
        Me.picServices = New System.Windows.Forms.PictureBox
        Me.picSettings = New System.Windows.Forms.PictureBox
        Me.picChat = New System.Windows.Forms.PictureBox
        Me.pnlCallContact = New System.Windows.Forms.Panel
        Me.ListBoxContactCallOptions = New OpenNETCF.Windows.Forms.ListBox2
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblContactName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tmrLoadContact = New System.Windows.Forms.Timer
        Me.pnlSearch.SuspendLayout()
        Me.pnlContactList.SuspendLayout()
        Me.pnlCallContact.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlSearch.Controls.Add(Me.txtSearch)
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(240, 32)
        '
        'txtSearch
        '
        Me.txtSearch.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtSearch.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.txtSearch.Location = New System.Drawing.Point(3, 3)
        Me.txtSearch.Multiline = True
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(234, 26)
        Me.txtSearch.TabIndex = 2
        '
        'lblNoContact
        '
        Me.lblNoContact.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblNoContact.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblNoContact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNoContact.Location = New System.Drawing.Point(3, 89)
        Me.lblNoContact.Name = "lblNoContact"
        Me.lblNoContact.Size = New System.Drawing.Size(232, 20)
        Me.lblNoContact.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlContactList
        '
        Me.pnlContactList.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlContactList.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlContactList.Controls.Add(Me.ListBoxContacts)
        Me.pnlContactList.Controls.Add(Me.lblNoContact)
        Me.pnlContactList.Controls.Add(Me.lblLoading)
        Me.pnlContactList.Location = New System.Drawing.Point(0, 32)
        Me.pnlContactList.Name = "pnlContactList"
        Me.pnlContactList.Size = New System.Drawing.Size(240, 188)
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
        Me.ListBoxContacts.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxContacts.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.SelectedIndex = -1
        Me.ListBoxContacts.ShowLines = False
        Me.ListBoxContacts.Size = New System.Drawing.Size(240, 180)
        Me.ListBoxContacts.TabIndex = 1
        Me.ListBoxContacts.WrapText = False
        '
        'lblLoading
        '
        Me.lblLoading.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Regular)
        Me.lblLoading.ForeColor = System.Drawing.Color.White
        Me.lblLoading.Location = New System.Drawing.Point(45, 71)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(149, 50)
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 220)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picHome
        '
        Me.picHome.Image = CType(resources.GetObject("picHome.Image"), System.Drawing.Image)
        Me.picHome.Location = New System.Drawing.Point(4, 224)
        Me.picHome.Name = "picHome"
        Me.picHome.Size = New System.Drawing.Size(40, 40)
        Me.picHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picBuddies
        '
        Me.picBuddies.Image = CType(resources.GetObject("picBuddies.Image"), System.Drawing.Image)
        Me.picBuddies.Location = New System.Drawing.Point(48, 224)
        Me.picBuddies.Name = "picBuddies"
        Me.picBuddies.Size = New System.Drawing.Size(40, 40)
        Me.picBuddies.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picServices
        '
        Me.picServices.Image = CType(resources.GetObject("picServices.Image"), System.Drawing.Image)
        Me.picServices.Location = New System.Drawing.Point(92, 224)
        Me.picServices.Name = "picServices"
        Me.picServices.Size = New System.Drawing.Size(40, 40)
        Me.picServices.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picSettings
        '
        Me.picSettings.Image = CType(resources.GetObject("picSettings.Image"), System.Drawing.Image)
        Me.picSettings.Location = New System.Drawing.Point(136, 224)
        Me.picSettings.Name = "picSettings"
        Me.picSettings.Size = New System.Drawing.Size(40, 40)
        Me.picSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picChat
        '
        Me.picChat.Image = CType(resources.GetObject("picChat.Image"), System.Drawing.Image)
        Me.picChat.Location = New System.Drawing.Point(180, 224)
        Me.picChat.Name = "picChat"
        Me.picChat.Size = New System.Drawing.Size(40, 40)
        '
        'pnlCallContact
        '
        Me.pnlCallContact.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCallContact.Controls.Add(Me.ListBoxContactCallOptions)
        Me.pnlCallContact.Controls.Add(Me.PictureBox2)
        Me.pnlCallContact.Controls.Add(Me.lblContactName)
        Me.pnlCallContact.Controls.Add(Me.Label1)
        Me.pnlCallContact.Location = New System.Drawing.Point(0, 0)
        Me.pnlCallContact.Name = "pnlCallContact"
        Me.pnlCallContact.Size = New System.Drawing.Size(240, 268)
        Me.pnlCallContact.Visible = False
        '
        'ListBoxContactCallOptions
        '
        Me.ListBoxContactCallOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxContactCallOptions.DataSource = Nothing
        Me.ListBoxContactCallOptions.DisplayMember = Nothing
        Me.ListBoxContactCallOptions.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxContactCallOptions.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxContactCallOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxContactCallOptions.ImageList = Nothing
        Me.ListBoxContactCallOptions.ItemHeight = 30
        Me.ListBoxContactCallOptions.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxContactCallOptions.Location = New System.Drawing.Point(0, 57)
        Me.ListBoxContactCallOptions.Name = "ListBoxContactCallOptions"
        Me.ListBoxContactCallOptions.SelectedIndex = -1
        Me.ListBoxContactCallOptions.ShowLines = False
        Me.ListBoxContactCallOptions.Size = New System.Drawing.Size(240, 210)
        Me.ListBoxContactCallOptions.TabIndex = 3
        Me.ListBoxContactCallOptions.WrapText = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 56)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(240, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblContactName
        '
        Me.lblContactName.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblContactName.ForeColor = System.Drawing.Color.White
        Me.lblContactName.Location = New System.Drawing.Point(0, 32)
        Me.lblContactName.Name = "lblContactName"
        Me.lblContactName.Size = New System.Drawing.Size(240, 24)
        Me.lblContactName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(50, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 24)
        Me.Label1.Text = "Details"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlCallContact)
        Me.Controls.Add(Me.picChat)
        Me.Controls.Add(Me.picSettings)
        Me.Controls.Add(Me.picServices)
        Me.Controls.Add(Me.picBuddies)
        Me.Controls.Add(Me.picHome)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlContactList)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmContacts"
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlContactList.ResumeLayout(False)
        Me.pnlCallContact.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblNoContact As System.Windows.Forms.Label
    Friend WithEvents pnlContactList As System.Windows.Forms.Panel
    Friend WithEvents ListBoxContacts As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picHome As System.Windows.Forms.PictureBox
    Friend WithEvents picBuddies As System.Windows.Forms.PictureBox
    Friend WithEvents picServices As System.Windows.Forms.PictureBox
    Friend WithEvents picSettings As System.Windows.Forms.PictureBox
    Friend WithEvents picChat As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCallContact As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblContactName As System.Windows.Forms.Label
    Friend WithEvents ListBoxContactCallOptions As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tmrLoadContact As System.Windows.Forms.Timer
    Friend WithEvents lblLoading As System.Windows.Forms.Label

End Class
