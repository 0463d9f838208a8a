<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHome))
        Me.pnlLogin = New System.Windows.Forms.Panel()
        Me.picLogin = New System.Windows.Forms.PictureBox()
        Me.lblLoginStatus = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.pnlBalance = New System.Windows.Forms.Panel()
        Me.picBalance = New System.Windows.Forms.PictureBox()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.lblBalanceText = New System.Windows.Forms.Label()
        Me.pnlCallLog = New System.Windows.Forms.Panel()
        Me.picCalllog = New System.Windows.Forms.PictureBox()
        Me.lblCallLog = New System.Windows.Forms.Label()
        Me.lblCallLogText = New System.Windows.Forms.Label()
        Me.pnlVoicemail = New System.Windows.Forms.Panel()
        Me.picVoiceMesg = New System.Windows.Forms.PictureBox()
        Me.lblSendSMS = New System.Windows.Forms.Label()
        Me.pnlDestination = New System.Windows.Forms.Panel()
        Me.txtDestinationNo = New System.Windows.Forms.ComboBox()
        Me.pnlCall = New System.Windows.Forms.Panel()
        Me.ListBoxCallOption = New OpenNETCF.Windows.Forms.ListBox2()
        Me.lblCallForward = New System.Windows.Forms.Label()
        Me.picCallForward = New System.Windows.Forms.PictureBox()
        Me.lblCallForwardText = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.RegTimer = New System.Windows.Forms.Timer()
        Me.AdInfoTimer = New System.Windows.Forms.Timer()
        Me.VersionInfoTimer = New System.Windows.Forms.Timer()
        Me.ConnectionTimer = New System.Windows.Forms.Timer()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picHome = New System.Windows.Forms.PictureBox()
        Me.picBuddies = New System.Windows.Forms.PictureBox()
        Me.picSettings = New System.Windows.Forms.PictureBox()
        Me.picChat = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picadver = New System.Windows.Forms.PictureBox()
        Me.pnlCallForward = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.lblRegStatus = New System.Windows.Forms.Label()
        Me.picServices = New System.Windows.Forms.PictureBox()
        Me.pnlHome = New System.Windows.Forms.Panel()
        Me.pnlLogin.SuspendLayout()
        Me.pnlBalance.SuspendLayout()
        Me.pnlCallLog.SuspendLayout()
        Me.pnlVoicemail.SuspendLayout()
        Me.pnlDestination.SuspendLayout()
        Me.pnlCall.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlCallForward.SuspendLayout()
        Me.pnlHome.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLogin
        '
        Me.pnlLogin.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlLogin.Controls.Add(Me.picLogin)
        Me.pnlLogin.Controls.Add(Me.lblLoginStatus)
        Me.pnlLogin.Controls.Add(Me.lblUserName)
        Me.pnlLogin.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New System.Drawing.Size(240, 22)
        '
        'picLogin
        '
        Me.picLogin.Location = New System.Drawing.Point(5, 3)
        Me.picLogin.Name = "picLogin"
        Me.picLogin.Size = New System.Drawing.Size(20, 18)
        '
        'lblLoginStatus
        '
        Me.lblLoginStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoginStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblLoginStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLoginStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblLoginStatus.Location = New System.Drawing.Point(192, 5)
        Me.lblLoginStatus.Name = "lblLoginStatus"
        Me.lblLoginStatus.Size = New System.Drawing.Size(48, 16)
        Me.lblLoginStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblUserName.Location = New System.Drawing.Point(30, 2)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(160, 20)
        '
        'pnlBalance
        '
        Me.pnlBalance.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlBalance.Controls.Add(Me.picBalance)
        Me.pnlBalance.Controls.Add(Me.lblBalance)
        Me.pnlBalance.Controls.Add(Me.lblBalanceText)
        Me.pnlBalance.Location = New System.Drawing.Point(0, 25)
        Me.pnlBalance.Name = "pnlBalance"
        Me.pnlBalance.Size = New System.Drawing.Size(240, 22)
        Me.pnlBalance.Visible = False
        '
        'picBalance
        '
        Me.picBalance.Location = New System.Drawing.Point(5, 3)
        Me.picBalance.Name = "picBalance"
        Me.picBalance.Size = New System.Drawing.Size(20, 20)
        '
        'lblBalance
        '
        Me.lblBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblBalance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblBalance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblBalance.Location = New System.Drawing.Point(160, 7)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(80, 16)
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBalanceText
        '
        Me.lblBalanceText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblBalanceText.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblBalanceText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBalanceText.Location = New System.Drawing.Point(30, 2)
        Me.lblBalanceText.Name = "lblBalanceText"
        Me.lblBalanceText.Size = New System.Drawing.Size(130, 20)
        Me.lblBalanceText.Text = "Balance"
        '
        'pnlCallLog
        '
        Me.pnlCallLog.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlCallLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCallLog.Controls.Add(Me.picCalllog)
        Me.pnlCallLog.Controls.Add(Me.lblCallLog)
        Me.pnlCallLog.Controls.Add(Me.lblCallLogText)
        Me.pnlCallLog.Location = New System.Drawing.Point(0, 75)
        Me.pnlCallLog.Name = "pnlCallLog"
        Me.pnlCallLog.Size = New System.Drawing.Size(240, 22)
        Me.pnlCallLog.Visible = False
        '
        'picCalllog
        '
        Me.picCalllog.Image = CType(resources.GetObject("picCalllog.Image"), System.Drawing.Image)
        Me.picCalllog.Location = New System.Drawing.Point(5, 3)
        Me.picCalllog.Name = "picCalllog"
        Me.picCalllog.Size = New System.Drawing.Size(20, 18)
        '
        'lblCallLog
        '
        Me.lblCallLog.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallLog.ForeColor = System.Drawing.Color.Red
        Me.lblCallLog.Location = New System.Drawing.Point(95, 7)
        Me.lblCallLog.Name = "lblCallLog"
        Me.lblCallLog.Size = New System.Drawing.Size(145, 16)
        Me.lblCallLog.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCallLogText
        '
        Me.lblCallLogText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCallLogText.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallLogText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCallLogText.Location = New System.Drawing.Point(30, 2)
        Me.lblCallLogText.Name = "lblCallLogText"
        Me.lblCallLogText.Size = New System.Drawing.Size(73, 20)
        Me.lblCallLogText.Text = "Call log"
        '
        'pnlVoicemail
        '
        Me.pnlVoicemail.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlVoicemail.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlVoicemail.Controls.Add(Me.picVoiceMesg)
        Me.pnlVoicemail.Controls.Add(Me.lblSendSMS)
        Me.pnlVoicemail.Location = New System.Drawing.Point(0, 100)
        Me.pnlVoicemail.Name = "pnlVoicemail"
        Me.pnlVoicemail.Size = New System.Drawing.Size(240, 22)
        Me.pnlVoicemail.Visible = False
        '
        'picVoiceMesg
        '
        Me.picVoiceMesg.Image = CType(resources.GetObject("picVoiceMesg.Image"), System.Drawing.Image)
        Me.picVoiceMesg.Location = New System.Drawing.Point(5, 2)
        Me.picVoiceMesg.Name = "picVoiceMesg"
        Me.picVoiceMesg.Size = New System.Drawing.Size(20, 20)
        '
        'lblSendSMS
        '
        Me.lblSendSMS.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblSendSMS.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblSendSMS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSendSMS.Location = New System.Drawing.Point(30, 2)
        Me.lblSendSMS.Name = "lblSendSMS"
        Me.lblSendSMS.Size = New System.Drawing.Size(180, 20)
        Me.lblSendSMS.Text = "Send text message"
        '
        'pnlDestination
        '
        Me.pnlDestination.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDestination.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlDestination.Controls.Add(Me.txtDestinationNo)
        Me.pnlDestination.Location = New System.Drawing.Point(0, 0)
        Me.pnlDestination.Name = "pnlDestination"
        Me.pnlDestination.Size = New System.Drawing.Size(240, 30)
        '
        'txtDestinationNo
        '
        Me.txtDestinationNo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtDestinationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtDestinationNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.txtDestinationNo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtDestinationNo.ForeColor = System.Drawing.Color.Black
        Me.txtDestinationNo.Location = New System.Drawing.Point(2, 4)
        Me.txtDestinationNo.Name = "txtDestinationNo"
        Me.txtDestinationNo.Size = New System.Drawing.Size(236, 24)
        Me.txtDestinationNo.TabIndex = 3
        '
        'pnlCall
        '
        Me.pnlCall.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlCall.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCall.Controls.Add(Me.ListBoxCallOption)
        Me.pnlCall.Location = New System.Drawing.Point(0, 30)
        Me.pnlCall.Name = "pnlCall"
        Me.pnlCall.Size = New System.Drawing.Size(240, 126)
        '
        'ListBoxCallOption
        '
        Me.ListBoxCallOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxCallOption.DataSource = Nothing
        Me.ListBoxCallOption.DisplayMember = Nothing
        Me.ListBoxCallOption.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxCallOption.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxCallOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxCallOption.ImageList = Nothing
        Me.ListBoxCallOption.ItemHeight = 30
        Me.ListBoxCallOption.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxCallOption.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxCallOption.Name = "ListBoxCallOption"
        Me.ListBoxCallOption.SelectedIndex = -1
        Me.ListBoxCallOption.ShowLines = False
        Me.ListBoxCallOption.Size = New System.Drawing.Size(240, 150)
        Me.ListBoxCallOption.TabIndex = 0
        Me.ListBoxCallOption.WrapText = False
        '
        'lblCallForward
        '
        Me.lblCallForward.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblCallForward.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallForward.ForeColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblCallForward.Location = New System.Drawing.Point(140, 7)
        Me.lblCallForward.Name = "lblCallForward"
        Me.lblCallForward.Size = New System.Drawing.Size(100, 16)
        Me.lblCallForward.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picCallForward
        '
        Me.picCallForward.Location = New System.Drawing.Point(5, 3)
        Me.picCallForward.Name = "picCallForward"
        Me.picCallForward.Size = New System.Drawing.Size(20, 20)
        '
        'lblCallForwardText
        '
        Me.lblCallForwardText.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCallForwardText.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallForwardText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCallForwardText.Location = New System.Drawing.Point(30, 2)
        Me.lblCallForwardText.Name = "lblCallForwardText"
        Me.lblCallForwardText.Size = New System.Drawing.Size(110, 20)
        Me.lblCallForwardText.Text = "Call forward"
        '
        'RegTimer
        '
        Me.RegTimer.Interval = 1000
        '
        'AdInfoTimer
        '
        Me.AdInfoTimer.Interval = 5000
        '
        'VersionInfoTimer
        '
        Me.VersionInfoTimer.Interval = 5000
        '
        'ConnectionTimer
        '
        Me.ConnectionTimer.Interval = 500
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
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.Panel2.Controls.Add(Me.picadver)
        Me.Panel2.Location = New System.Drawing.Point(0, 156)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 64)
        '
        'picadver
        '
        Me.picadver.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picadver.Location = New System.Drawing.Point(3, 2)
        Me.picadver.Name = "picadver"
        Me.picadver.Size = New System.Drawing.Size(100, 60)
        '
        'pnlCallForward
        '
        Me.pnlCallForward.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlCallForward.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCallForward.Controls.Add(Me.picCallForward)
        Me.pnlCallForward.Controls.Add(Me.lblCallForwardText)
        Me.pnlCallForward.Controls.Add(Me.lblCallForward)
        Me.pnlCallForward.Location = New System.Drawing.Point(0, 50)
        Me.pnlCallForward.Name = "pnlCallForward"
        Me.pnlCallForward.Size = New System.Drawing.Size(240, 22)
        Me.pnlCallForward.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 23)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(240, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 48)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(240, 1)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(0, 73)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(240, 1)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(0, 98)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(240, 1)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblRegStatus
        '
        Me.lblRegStatus.BackColor = System.Drawing.Color.White
        Me.lblRegStatus.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblRegStatus.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblRegStatus.Location = New System.Drawing.Point(40, 6)
        Me.lblRegStatus.Name = "lblRegStatus"
        Me.lblRegStatus.Size = New System.Drawing.Size(160, 16)
        Me.lblRegStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        'pnlHome
        '
        Me.pnlHome.AutoScroll = True
        Me.pnlHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlHome.Controls.Add(Me.pnlLogin)
        Me.pnlHome.Controls.Add(Me.pnlCallLog)
        Me.pnlHome.Controls.Add(Me.pnlBalance)
        Me.pnlHome.Controls.Add(Me.pnlVoicemail)
        Me.pnlHome.Controls.Add(Me.pnlCallForward)
        Me.pnlHome.Controls.Add(Me.PictureBox2)
        Me.pnlHome.Controls.Add(Me.PictureBox3)
        Me.pnlHome.Controls.Add(Me.PictureBox4)
        Me.pnlHome.Controls.Add(Me.PictureBox5)
        Me.pnlHome.Location = New System.Drawing.Point(0, 30)
        Me.pnlHome.Name = "pnlHome"
        Me.pnlHome.Size = New System.Drawing.Size(240, 125)
        '
        'frmHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.picServices)
        Me.Controls.Add(Me.lblRegStatus)
        Me.Controls.Add(Me.pnlCall)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.picChat)
        Me.Controls.Add(Me.picSettings)
        Me.Controls.Add(Me.picBuddies)
        Me.Controls.Add(Me.picHome)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnlDestination)
        Me.Controls.Add(Me.pnlHome)
        Me.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmHome"
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlBalance.ResumeLayout(False)
        Me.pnlCallLog.ResumeLayout(False)
        Me.pnlVoicemail.ResumeLayout(False)
        Me.pnlDestination.ResumeLayout(False)
        Me.pnlCall.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlCallForward.ResumeLayout(False)
        Me.pnlHome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents lblLoginStatus As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents picLogin As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBalance As System.Windows.Forms.Panel
    Friend WithEvents picBalance As System.Windows.Forms.PictureBox
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents lblBalanceText As System.Windows.Forms.Label
    Friend WithEvents pnlCallLog As System.Windows.Forms.Panel
    Friend WithEvents picCalllog As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallLog As System.Windows.Forms.Label
    Friend WithEvents lblCallLogText As System.Windows.Forms.Label
    Friend WithEvents pnlVoicemail As System.Windows.Forms.Panel
    Friend WithEvents picVoiceMesg As System.Windows.Forms.PictureBox
    Friend WithEvents lblSendSMS As System.Windows.Forms.Label
    Friend WithEvents pnlDestination As System.Windows.Forms.Panel
    Friend WithEvents pnlCall As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents RegTimer As System.Windows.Forms.Timer
    Friend WithEvents AdInfoTimer As System.Windows.Forms.Timer
    Friend WithEvents VersionInfoTimer As System.Windows.Forms.Timer
    Friend WithEvents ConnectionTimer As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picHome As System.Windows.Forms.PictureBox
    Friend WithEvents picBuddies As System.Windows.Forms.PictureBox
    Friend WithEvents picSettings As System.Windows.Forms.PictureBox
    Friend WithEvents picChat As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picadver As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRegStatus As System.Windows.Forms.Label
    Friend WithEvents picServices As System.Windows.Forms.PictureBox
    Friend WithEvents ListBoxCallOption As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents txtDestinationNo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCallForward As System.Windows.Forms.Panel
    Friend WithEvents lblCallForwardText As System.Windows.Forms.Label
    Friend WithEvents pnlHome As System.Windows.Forms.Panel
    Friend WithEvents picCallForward As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallForward As System.Windows.Forms.Label
End Class
