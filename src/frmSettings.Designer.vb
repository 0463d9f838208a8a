<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.pnlSettingsSignIn = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAutoStart = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkAutoLogin = New System.Windows.Forms.CheckBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtLoginId = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlSettingsCall = New System.Windows.Forms.Panel()
        Me.cmbRouteSelection = New System.Windows.Forms.ComboBox()
        Me.cmbCallIntercept = New System.Windows.Forms.ComboBox()
        Me.cmbCallbackType = New System.Windows.Forms.ComboBox()
        Me.txtCallHisSize = New System.Windows.Forms.TextBox()
        Me.cmbAudioProtocol = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlCallForward = New System.Windows.Forms.Panel()
        Me.chkCallForward = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCallforward = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlViewCallHistory = New System.Windows.Forms.Panel()
        Me.lblCallDetail = New System.Windows.Forms.Label()
        Me.ListBoxCalls = New OpenNETCF.Windows.Forms.ListBox2()
        Me.pnlSettingOptions = New System.Windows.Forms.Panel()
        Me.ListBoxOptions = New OpenNETCF.Windows.Forms.ListBox2()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.pnlAbout = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblAppVersion = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlFundTransfer = New System.Windows.Forms.Panel()
        Me.txtFundAmount = New System.Windows.Forms.TextBox()
        Me.txtAccountId = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlRecharge = New System.Windows.Forms.Panel()
        Me.txtRechargePin = New System.Windows.Forms.TextBox()
        Me.txtRechargeCode = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.picTabBg = New System.Windows.Forms.PictureBox()
        Me.picHome = New System.Windows.Forms.PictureBox()
        Me.picBuddies = New System.Windows.Forms.PictureBox()
        Me.picServices = New System.Windows.Forms.PictureBox()
        Me.picSettings = New System.Windows.Forms.PictureBox()
        Me.picChat = New System.Windows.Forms.PictureBox()
        Me.ListItem1 = New OpenNETCF.Windows.Forms.ListItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.gfbSaveSettingsCall = New GradientFilledButton()
        Me.gfbSaveSettingsLogin = New GradientFilledButton()
        Me.gfbFundTransfer = New GradientFilledButton()
        Me.gfbRecharge = New GradientFilledButton()
        Me.gfbSaveCallForward = New GradientFilledButton()
        Me.pnlSettingsSignIn.SuspendLayout()
        Me.pnlSettingsCall.SuspendLayout()
        Me.pnlCallForward.SuspendLayout()
        Me.pnlViewCallHistory.SuspendLayout()
        Me.pnlSettingOptions.SuspendLayout()
        Me.pnlAbout.SuspendLayout()
        Me.pnlFundTransfer.SuspendLayout()
        Me.pnlRecharge.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSettingsSignIn
        '
        Me.pnlSettingsSignIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlSettingsSignIn.Controls.Add(Me.Label1)
        Me.pnlSettingsSignIn.Controls.Add(Me.chkAutoStart)
        Me.pnlSettingsSignIn.Controls.Add(Me.gfbSaveSettingsLogin)
        Me.pnlSettingsSignIn.Controls.Add(Me.Label18)
        Me.pnlSettingsSignIn.Controls.Add(Me.chkAutoLogin)
        Me.pnlSettingsSignIn.Controls.Add(Me.txtPassword)
        Me.pnlSettingsSignIn.Controls.Add(Me.Label17)
        Me.pnlSettingsSignIn.Controls.Add(Me.txtLoginId)
        Me.pnlSettingsSignIn.Controls.Add(Me.Label6)
        Me.pnlSettingsSignIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSettingsSignIn.Location = New System.Drawing.Point(0, 0)
        Me.pnlSettingsSignIn.Name = "pnlSettingsSignIn"
        Me.pnlSettingsSignIn.Size = New System.Drawing.Size(240, 268)
        Me.pnlSettingsSignIn.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 18)
        Me.Label1.Text = "Auto start"
        '
        'chkAutoStart
        '
        Me.chkAutoStart.ForeColor = System.Drawing.Color.White
        Me.chkAutoStart.Location = New System.Drawing.Point(106, 95)
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.Size = New System.Drawing.Size(23, 23)
        Me.chkAutoStart.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(3, 71)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(89, 18)
        Me.Label18.Text = "Auto sign in"
        '
        'chkAutoLogin
        '
        Me.chkAutoLogin.ForeColor = System.Drawing.Color.White
        Me.chkAutoLogin.Location = New System.Drawing.Point(106, 69)
        Me.chkAutoLogin.Name = "chkAutoLogin"
        Me.chkAutoLogin.Size = New System.Drawing.Size(23, 23)
        Me.chkAutoLogin.TabIndex = 6
        '
        'txtPassword
        '
        Me.txtPassword.HideSelection = False
        Me.txtPassword.Location = New System.Drawing.Point(109, 41)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(126, 21)
        Me.txtPassword.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(3, 41)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(89, 18)
        Me.Label17.Text = "Password"
        '
        'txtLoginId
        '
        Me.txtLoginId.HideSelection = False
        Me.txtLoginId.Location = New System.Drawing.Point(109, 12)
        Me.txtLoginId.Name = "txtLoginId"
        Me.txtLoginId.Size = New System.Drawing.Size(126, 21)
        Me.txtLoginId.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(3, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 18)
        Me.Label6.Text = "Login ID"
        '
        'pnlSettingsCall
        '
        Me.pnlSettingsCall.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlSettingsCall.Controls.Add(Me.gfbSaveSettingsCall)
        Me.pnlSettingsCall.Controls.Add(Me.cmbRouteSelection)
        Me.pnlSettingsCall.Controls.Add(Me.cmbCallIntercept)
        Me.pnlSettingsCall.Controls.Add(Me.cmbCallbackType)
        Me.pnlSettingsCall.Controls.Add(Me.txtCallHisSize)
        Me.pnlSettingsCall.Controls.Add(Me.cmbAudioProtocol)
        Me.pnlSettingsCall.Controls.Add(Me.Label16)
        Me.pnlSettingsCall.Controls.Add(Me.Label15)
        Me.pnlSettingsCall.Controls.Add(Me.Label14)
        Me.pnlSettingsCall.Controls.Add(Me.Label13)
        Me.pnlSettingsCall.Controls.Add(Me.Label12)
        Me.pnlSettingsCall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSettingsCall.Location = New System.Drawing.Point(0, 0)
        Me.pnlSettingsCall.Name = "pnlSettingsCall"
        Me.pnlSettingsCall.Size = New System.Drawing.Size(240, 268)
        Me.pnlSettingsCall.Visible = False
        '
        'cmbRouteSelection
        '
        Me.cmbRouteSelection.Location = New System.Drawing.Point(116, 66)
        Me.cmbRouteSelection.Name = "cmbRouteSelection"
        Me.cmbRouteSelection.Size = New System.Drawing.Size(119, 22)
        Me.cmbRouteSelection.TabIndex = 6
        Me.cmbRouteSelection.Visible = False
        '
        'cmbCallIntercept
        '
        Me.cmbCallIntercept.Location = New System.Drawing.Point(116, 36)
        Me.cmbCallIntercept.Name = "cmbCallIntercept"
        Me.cmbCallIntercept.Size = New System.Drawing.Size(119, 22)
        Me.cmbCallIntercept.TabIndex = 5
        '
        'cmbCallbackType
        '
        Me.cmbCallbackType.Location = New System.Drawing.Point(116, 66)
        Me.cmbCallbackType.Name = "cmbCallbackType"
        Me.cmbCallbackType.Size = New System.Drawing.Size(119, 22)
        Me.cmbCallbackType.TabIndex = 4
        Me.cmbCallbackType.Visible = False
        '
        'txtCallHisSize
        '
        Me.txtCallHisSize.Location = New System.Drawing.Point(116, 8)
        Me.txtCallHisSize.MaxLength = 30
        Me.txtCallHisSize.Name = "txtCallHisSize"
        Me.txtCallHisSize.Size = New System.Drawing.Size(119, 21)
        Me.txtCallHisSize.TabIndex = 3
        '
        'cmbAudioProtocol
        '
        Me.cmbAudioProtocol.Location = New System.Drawing.Point(116, 94)
        Me.cmbAudioProtocol.Name = "cmbAudioProtocol"
        Me.cmbAudioProtocol.Size = New System.Drawing.Size(119, 22)
        Me.cmbAudioProtocol.TabIndex = 2
        Me.cmbAudioProtocol.Visible = False
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(3, 69)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(107, 18)
        Me.Label16.Text = "Route selection"
        Me.Label16.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(3, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 18)
        Me.Label15.Text = "Call intercept"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(3, 69)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 18)
        Me.Label14.Text = "Callback type"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(3, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 18)
        Me.Label13.Text = "Call history size"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(3, 97)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 18)
        Me.Label12.Text = "Audio protocol"
        Me.Label12.Visible = False
        '
        'pnlCallForward
        '
        Me.pnlCallForward.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCallForward.Controls.Add(Me.chkCallForward)
        Me.pnlCallForward.Controls.Add(Me.Label5)
        Me.pnlCallForward.Controls.Add(Me.txtCallforward)
        Me.pnlCallForward.Controls.Add(Me.Label19)
        Me.pnlCallForward.Controls.Add(Me.gfbSaveCallForward)
        Me.pnlCallForward.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCallForward.Location = New System.Drawing.Point(0, 0)
        Me.pnlCallForward.Name = "pnlCallForward"
        Me.pnlCallForward.Size = New System.Drawing.Size(240, 268)
        Me.pnlCallForward.Visible = False
        '
        'chkCallForward
        '
        Me.chkCallForward.Location = New System.Drawing.Point(160, 36)
        Me.chkCallForward.Name = "chkCallForward"
        Me.chkCallForward.Size = New System.Drawing.Size(100, 20)
        Me.chkCallForward.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(3, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 18)
        Me.Label5.Text = "Call forward on"
        '
        'txtCallforward
        '
        Me.txtCallforward.Location = New System.Drawing.Point(160, 9)
        Me.txtCallforward.Name = "txtCallforward"
        Me.txtCallforward.Size = New System.Drawing.Size(115, 21)
        Me.txtCallforward.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(3, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(150, 18)
        Me.Label19.Text = "Call forward number"
        '
        'pnlViewCallHistory
        '
        Me.pnlViewCallHistory.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlViewCallHistory.Controls.Add(Me.lblCallDetail)
        Me.pnlViewCallHistory.Controls.Add(Me.ListBoxCalls)
        Me.pnlViewCallHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlViewCallHistory.Location = New System.Drawing.Point(0, 0)
        Me.pnlViewCallHistory.Name = "pnlViewCallHistory"
        Me.pnlViewCallHistory.Size = New System.Drawing.Size(240, 268)
        Me.pnlViewCallHistory.Visible = False
        '
        'lblCallDetail
        '
        Me.lblCallDetail.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallDetail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCallDetail.Location = New System.Drawing.Point(0, 124)
        Me.lblCallDetail.Name = "lblCallDetail"
        Me.lblCallDetail.Size = New System.Drawing.Size(240, 20)
        Me.lblCallDetail.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblCallDetail.Visible = False
        '
        'ListBoxCalls
        '
        Me.ListBoxCalls.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxCalls.DataSource = Nothing
        Me.ListBoxCalls.DisplayMember = Nothing
        Me.ListBoxCalls.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxCalls.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxCalls.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ListBoxCalls.ForeColor = System.Drawing.Color.White
        Me.ListBoxCalls.ImageList = Nothing
        Me.ListBoxCalls.ItemHeight = 40
        Me.ListBoxCalls.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxCalls.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxCalls.Name = "ListBoxCalls"
        Me.ListBoxCalls.SelectedIndex = -1
        Me.ListBoxCalls.ShowLines = False
        Me.ListBoxCalls.Size = New System.Drawing.Size(240, 240)
        Me.ListBoxCalls.TabIndex = 0
        Me.ListBoxCalls.WrapText = False
        '
        'pnlSettingOptions
        '
        Me.pnlSettingOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlSettingOptions.Controls.Add(Me.ListBoxOptions)
        Me.pnlSettingOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlSettingOptions.Name = "pnlSettingOptions"
        Me.pnlSettingOptions.Size = New System.Drawing.Size(240, 268)
        '
        'ListBoxOptions
        '
        Me.ListBoxOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxOptions.DataSource = Nothing
        Me.ListBoxOptions.DisplayMember = Nothing
        Me.ListBoxOptions.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxOptions.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxOptions.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ListBoxOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxOptions.ImageList = Nothing
        Me.ListBoxOptions.ItemHeight = 30
        Me.ListBoxOptions.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxOptions.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxOptions.Name = "ListBoxOptions"
        Me.ListBoxOptions.SelectedIndex = -1
        Me.ListBoxOptions.ShowLines = False
        Me.ListBoxOptions.Size = New System.Drawing.Size(240, 270)
        Me.ListBoxOptions.TabIndex = 0
        Me.ListBoxOptions.WrapText = False
        '
        'pnlAbout
        '
        Me.pnlAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlAbout.Controls.Add(Me.Label11)
        Me.pnlAbout.Controls.Add(Me.Label10)
        Me.pnlAbout.Controls.Add(Me.Label9)
        Me.pnlAbout.Controls.Add(Me.Label8)
        Me.pnlAbout.Controls.Add(Me.lblAppVersion)
        Me.pnlAbout.Controls.Add(Me.Label7)
        Me.pnlAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAbout.Location = New System.Drawing.Point(0, 0)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(240, 268)
        Me.pnlAbout.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(21, 172)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(210, 20)
        Me.Label11.Text = "support@dialer.example"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(19, 149)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(214, 20)
        Me.Label10.Text = "Contact information:"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(21, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(214, 20)
        Me.Label9.Text = "All rights reserved."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(21, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(214, 20)
        Me.Label8.Text = "Copyright © Example Telecom Limited"
        '
        'lblAppVersion
        '
        Me.lblAppVersion.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblAppVersion.ForeColor = System.Drawing.Color.White
        Me.lblAppVersion.Location = New System.Drawing.Point(21, 37)
        Me.lblAppVersion.Name = "lblAppVersion"
        Me.lblAppVersion.Size = New System.Drawing.Size(215, 20)
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(21, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(145, 20)
        Me.Label7.Text = "Mobile Dialer"
        '
        'pnlFundTransfer
        '
        Me.pnlFundTransfer.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlFundTransfer.Controls.Add(Me.gfbFundTransfer)
        Me.pnlFundTransfer.Controls.Add(Me.txtFundAmount)
        Me.pnlFundTransfer.Controls.Add(Me.txtAccountId)
        Me.pnlFundTransfer.Controls.Add(Me.Label26)
        Me.pnlFundTransfer.Controls.Add(Me.Label25)
        Me.pnlFundTransfer.Controls.Add(Me.Label24)
        Me.pnlFundTransfer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFundTransfer.Location = New System.Drawing.Point(0, 0)
        Me.pnlFundTransfer.Name = "pnlFundTransfer"
        Me.pnlFundTransfer.Size = New System.Drawing.Size(240, 268)
        Me.pnlFundTransfer.Visible = False
        '
        'txtFundAmount
        '
        Me.txtFundAmount.Location = New System.Drawing.Point(101, 86)
        Me.txtFundAmount.Name = "txtFundAmount"
        Me.txtFundAmount.Size = New System.Drawing.Size(132, 21)
        Me.txtFundAmount.TabIndex = 5
        '
        'txtAccountId
        '
        Me.txtAccountId.Location = New System.Drawing.Point(101, 61)
        Me.txtAccountId.Name = "txtAccountId"
        Me.txtAccountId.Size = New System.Drawing.Size(132, 21)
        Me.txtAccountId.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(12, 86)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(90, 20)
        Me.Label26.Text = "Amount ($)"
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(12, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 20)
        Me.Label25.Text = "Account ID"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(0, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(240, 34)
        Me.Label24.Text = "Transfer funds from my account to the Mobile Dialer account ID below"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlRecharge
        '
        Me.pnlRecharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlRecharge.Controls.Add(Me.gfbRecharge)
        Me.pnlRecharge.Controls.Add(Me.txtRechargePin)
        Me.pnlRecharge.Controls.Add(Me.txtRechargeCode)
        Me.pnlRecharge.Controls.Add(Me.Label29)
        Me.pnlRecharge.Controls.Add(Me.Label28)
        Me.pnlRecharge.Controls.Add(Me.Label27)
        Me.pnlRecharge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRecharge.Location = New System.Drawing.Point(0, 0)
        Me.pnlRecharge.Name = "pnlRecharge"
        Me.pnlRecharge.Size = New System.Drawing.Size(240, 268)
        Me.pnlRecharge.Visible = False
        '
        'txtRechargePin
        '
        Me.txtRechargePin.Location = New System.Drawing.Point(98, 86)
        Me.txtRechargePin.Name = "txtRechargePin"
        Me.txtRechargePin.Size = New System.Drawing.Size(130, 21)
        Me.txtRechargePin.TabIndex = 5
        '
        'txtRechargeCode
        '
        Me.txtRechargeCode.Location = New System.Drawing.Point(98, 61)
        Me.txtRechargeCode.Name = "txtRechargeCode"
        Me.txtRechargeCode.Size = New System.Drawing.Size(130, 21)
        Me.txtRechargeCode.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(12, 86)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(71, 20)
        Me.Label29.Text = "PIN"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(12, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(71, 20)
        Me.Label28.Text = "Code"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(0, 15)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(240, 34)
        Me.Label27.Text = "Recharge my account using the recharge code and PIN below"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picTabBg
        '
        Me.picTabBg.Image = CType(resources.GetObject("picTabBg.Image"), System.Drawing.Image)
        Me.picTabBg.Location = New System.Drawing.Point(0, 220)
        Me.picTabBg.Name = "picTabBg"
        Me.picTabBg.Size = New System.Drawing.Size(240, 48)
        Me.picTabBg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picHome
        '
        Me.picHome.BackColor = System.Drawing.Color.Transparent
        Me.picHome.Image = CType(resources.GetObject("picHome.Image"), System.Drawing.Image)
        Me.picHome.Location = New System.Drawing.Point(4, 224)
        Me.picHome.Name = "picHome"
        Me.picHome.Size = New System.Drawing.Size(40, 40)
        Me.picHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picBuddies
        '
        Me.picBuddies.BackColor = System.Drawing.Color.Transparent
        Me.picBuddies.Image = CType(resources.GetObject("picBuddies.Image"), System.Drawing.Image)
        Me.picBuddies.Location = New System.Drawing.Point(48, 224)
        Me.picBuddies.Name = "picBuddies"
        Me.picBuddies.Size = New System.Drawing.Size(40, 40)
        Me.picBuddies.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picServices
        '
        Me.picServices.BackColor = System.Drawing.Color.Transparent
        Me.picServices.Image = CType(resources.GetObject("picServices.Image"), System.Drawing.Image)
        Me.picServices.Location = New System.Drawing.Point(92, 224)
        Me.picServices.Name = "picServices"
        Me.picServices.Size = New System.Drawing.Size(40, 40)
        Me.picServices.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picSettings
        '
        Me.picSettings.BackColor = System.Drawing.Color.Transparent
        Me.picSettings.Image = CType(resources.GetObject("picSettings.Image"), System.Drawing.Image)
        Me.picSettings.Location = New System.Drawing.Point(136, 224)
        Me.picSettings.Name = "picSettings"
        Me.picSettings.Size = New System.Drawing.Size(40, 40)
        Me.picSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picChat
        '
        Me.picChat.BackColor = System.Drawing.Color.Transparent
        Me.picChat.Image = CType(resources.GetObject("picChat.Image"), System.Drawing.Image)
        Me.picChat.Location = New System.Drawing.Point(180, 224)
        Me.picChat.Name = "picChat"
        Me.picChat.Size = New System.Drawing.Size(40, 40)
        Me.picChat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ListItem1
        '
        Me.ListItem1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ListItem1.ForeColor = System.Drawing.Color.White
        Me.ListItem1.ImageIndex = 0
        Me.ListItem1.Tag = Nothing
        Me.ListItem1.Text = "Sign-in settings"
        '
        'ImageList1
        '
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        '
        'gfbSaveSettingsCall
        '
        Me.gfbSaveSettingsCall.EndColor = System.Drawing.Color.DimGray
        Me.gfbSaveSettingsCall.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.gfbSaveSettingsCall.ForeColor = System.Drawing.Color.White
        Me.gfbSaveSettingsCall.Location = New System.Drawing.Point(71, 100)
        Me.gfbSaveSettingsCall.Name = "gfbSaveSettingsCall"
        Me.gfbSaveSettingsCall.Size = New System.Drawing.Size(95, 30)
        Me.gfbSaveSettingsCall.StartColor = System.Drawing.Color.LightGray
        Me.gfbSaveSettingsCall.TabIndex = 6
        Me.gfbSaveSettingsCall.Text = "Save"
        '
        'gfbSaveSettingsLogin
        '
        Me.gfbSaveSettingsLogin.EndColor = System.Drawing.Color.DimGray
        Me.gfbSaveSettingsLogin.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.gfbSaveSettingsLogin.ForeColor = System.Drawing.Color.White
        Me.gfbSaveSettingsLogin.Location = New System.Drawing.Point(70, 131)
        Me.gfbSaveSettingsLogin.Name = "gfbSaveSettingsLogin"
        Me.gfbSaveSettingsLogin.Size = New System.Drawing.Size(95, 30)
        Me.gfbSaveSettingsLogin.StartColor = System.Drawing.Color.LightGray
        Me.gfbSaveSettingsLogin.TabIndex = 6
        Me.gfbSaveSettingsLogin.Text = "Save"
        '
        'gfbFundTransfer
        '
        Me.gfbFundTransfer.EndColor = System.Drawing.Color.DimGray
        Me.gfbFundTransfer.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.gfbFundTransfer.ForeColor = System.Drawing.Color.White
        Me.gfbFundTransfer.Location = New System.Drawing.Point(70, 118)
        Me.gfbFundTransfer.Name = "gfbFundTransfer"
        Me.gfbFundTransfer.Size = New System.Drawing.Size(100, 30)
        Me.gfbFundTransfer.StartColor = System.Drawing.Color.LightGray
        Me.gfbFundTransfer.TabIndex = 6
        Me.gfbFundTransfer.Text = "Transfer"
        '
        'gfbRecharge
        '
        Me.gfbRecharge.EndColor = System.Drawing.Color.DimGray
        Me.gfbRecharge.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.gfbRecharge.ForeColor = System.Drawing.Color.White
        Me.gfbRecharge.Location = New System.Drawing.Point(70, 116)
        Me.gfbRecharge.Name = "gfbRecharge"
        Me.gfbRecharge.Size = New System.Drawing.Size(100, 30)
        Me.gfbRecharge.StartColor = System.Drawing.Color.LightGray
        Me.gfbRecharge.TabIndex = 6
        Me.gfbRecharge.Text = "Recharge"
        '
        'gfbSaveCallForward
        '
        Me.gfbSaveCallForward.EndColor = System.Drawing.Color.DimGray
        Me.gfbSaveCallForward.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.gfbSaveCallForward.ForeColor = System.Drawing.Color.White
        Me.gfbSaveCallForward.Location = New System.Drawing.Point(71, 62)
        Me.gfbSaveCallForward.Name = "gfbSaveCallForward"
        Me.gfbSaveCallForward.Size = New System.Drawing.Size(95, 30)
        Me.gfbSaveCallForward.StartColor = System.Drawing.Color.LightGray
        Me.gfbSaveCallForward.TabIndex = 6
        Me.gfbSaveCallForward.Text = "Save"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlAbout)
        Me.Controls.Add(Me.pnlSettingsCall)
        Me.Controls.Add(Me.pnlSettingsSignIn)
        Me.Controls.Add(Me.pnlViewCallHistory)
        Me.Controls.Add(Me.pnlSettingOptions)
        Me.Controls.Add(Me.picChat)
        Me.Controls.Add(Me.picSettings)
        Me.Controls.Add(Me.picServices)
        Me.Controls.Add(Me.picBuddies)
        Me.Controls.Add(Me.picHome)
        Me.Controls.Add(Me.picTabBg)
        Me.Controls.Add(Me.pnlFundTransfer)
        Me.Controls.Add(Me.pnlRecharge)
        Me.Controls.Add(Me.pnlCallForward)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.pnlSettingsSignIn.ResumeLayout(False)
        Me.pnlSettingsCall.ResumeLayout(False)
        Me.pnlCallForward.ResumeLayout(False)
        Me.pnlViewCallHistory.ResumeLayout(False)
        Me.pnlSettingOptions.ResumeLayout(False)
        Me.pnlAbout.ResumeLayout(False)
        Me.pnlFundTransfer.ResumeLayout(False)
        Me.pnlRecharge.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSettingsSignIn As System.Windows.Forms.Panel
    Friend WithEvents pnlSettingsCall As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbCallIntercept As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCallbackType As System.Windows.Forms.ComboBox
    Friend WithEvents txtCallHisSize As System.Windows.Forms.TextBox
    Friend WithEvents cmbAudioProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRouteSelection As System.Windows.Forms.ComboBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLoginId As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkAutoLogin As System.Windows.Forms.CheckBox
    Friend WithEvents pnlCallForward As System.Windows.Forms.Panel
    Friend WithEvents txtCallforward As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents pnlViewCallHistory As System.Windows.Forms.Panel
    Friend WithEvents pnlSettingOptions As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkCallForward As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblAppVersion As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlFundTransfer As System.Windows.Forms.Panel
    Friend WithEvents pnlRecharge As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtAccountId As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtFundAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtRechargeCode As System.Windows.Forms.TextBox
    Friend WithEvents txtRechargePin As System.Windows.Forms.TextBox
    Friend WithEvents picTabBg As System.Windows.Forms.PictureBox
    Friend WithEvents picHome As System.Windows.Forms.PictureBox
    Friend WithEvents picBuddies As System.Windows.Forms.PictureBox
    Friend WithEvents picServices As System.Windows.Forms.PictureBox
    Friend WithEvents picSettings As System.Windows.Forms.PictureBox
    Friend WithEvents picChat As System.Windows.Forms.PictureBox
    Friend WithEvents ListItem1 As OpenNETCF.Windows.Forms.ListItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListBoxOptions As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents ListBoxCalls As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents lblCallDetail As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents gfbSaveSettingsCall As GradientFilledButton
    Friend WithEvents gfbSaveSettingsLogin As GradientFilledButton
    Friend WithEvents gfbFundTransfer As GradientFilledButton
    Friend WithEvents gfbSaveCallForward As GradientFilledButton
    Friend WithEvents gfbRecharge As GradientFilledButton

End Class
