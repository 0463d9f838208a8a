<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCall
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCall))
        Me.pnlIncoming = New System.Windows.Forms.Panel
        Me.lblIncoming = New System.Windows.Forms.Label
        Me.lblIncomingCallStatus = New System.Windows.Forms.Label
        Me.lblIncomingCallTimer = New System.Windows.Forms.Label
        Me.gfbReject = New GradientFilledButton
        Me.gfbAccept = New GradientFilledButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlCallDetail = New System.Windows.Forms.Panel
        Me.gfbHold = New GradientFilledButton
        Me.picCallStatus = New System.Windows.Forms.PictureBox
        Me.gfbCallEnd = New GradientFilledButton
        Me.lblCallTimer = New System.Windows.Forms.Label
        Me.lblCalledParty = New System.Windows.Forms.Label
        Me.lblCallStatus = New System.Windows.Forms.Label
        Me.TimerCallDuration = New System.Windows.Forms.Timer
        Me.picadver = New System.Windows.Forms.PictureBox
        Me.chkSpeaker = New System.Windows.Forms.CheckBox
        Me.pnlSoundControls = New System.Windows.Forms.Panel
        Me.TimerIncoming = New System.Windows.Forms.Timer
        Me.pnlCallOption = New System.Windows.Forms.Panel
        Me.ListBoxCallType = New OpenNETCF.Windows.Forms.ListBox2
        Me.TimerSpeakerOnOff = New System.Windows.Forms.Timer
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlIncoming.SuspendLayout()
        Me.pnlCallDetail.SuspendLayout()
        Me.pnlSoundControls.SuspendLayout()
        Me.pnlCallOption.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlIncoming
        '
        Me.pnlIncoming.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlIncoming.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlIncoming.Controls.Add(Me.lblIncoming)
        Me.pnlIncoming.Controls.Add(Me.lblIncomingCallStatus)
        Me.pnlIncoming.Controls.Add(Me.lblIncomingCallTimer)
        Me.pnlIncoming.Controls.Add(Me.gfbReject)
        Me.pnlIncoming.Controls.Add(Me.gfbAccept)
        Me.pnlIncoming.Controls.Add(Me.Label1)
        Me.pnlIncoming.Location = New System.Drawing.Point(0, 0)
        Me.pnlIncoming.Name = "pnlIncoming"
        Me.pnlIncoming.Size = New System.Drawing.Size(240, 110)
        Me.pnlIncoming.Visible = False
        '
        'lblIncoming
        '
        Me.lblIncoming.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblIncoming.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblIncoming.ForeColor = System.Drawing.Color.White
        Me.lblIncoming.Location = New System.Drawing.Point(1, 23)
        Me.lblIncoming.Name = "lblIncoming"
        Me.lblIncoming.Size = New System.Drawing.Size(232, 20)
        '
        'lblIncomingCallStatus
        '
        Me.lblIncomingCallStatus.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblIncomingCallStatus.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblIncomingCallStatus.ForeColor = System.Drawing.Color.White
        Me.lblIncomingCallStatus.Location = New System.Drawing.Point(1, 46)
        Me.lblIncomingCallStatus.Name = "lblIncomingCallStatus"
        Me.lblIncomingCallStatus.Size = New System.Drawing.Size(129, 20)
        '
        'lblIncomingCallTimer
        '
        Me.lblIncomingCallTimer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblIncomingCallTimer.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblIncomingCallTimer.ForeColor = System.Drawing.Color.White
        Me.lblIncomingCallTimer.Location = New System.Drawing.Point(139, 46)
        Me.lblIncomingCallTimer.Name = "lblIncomingCallTimer"
        Me.lblIncomingCallTimer.Size = New System.Drawing.Size(91, 20)
        Me.lblIncomingCallTimer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'gfbReject
        '
        Me.gfbReject.EndColor = System.Drawing.Color.Red
        Me.gfbReject.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbReject.ForeColor = System.Drawing.Color.White
        Me.gfbReject.Location = New System.Drawing.Point(139, 76)
        Me.gfbReject.Name = "gfbReject"
        Me.gfbReject.Size = New System.Drawing.Size(94, 30)
        Me.gfbReject.StartColor = System.Drawing.Color.Salmon
        Me.gfbReject.TabIndex = 1
        Me.gfbReject.Text = "Reject"
        '
        'gfbAccept
        '
        Me.gfbAccept.EndColor = System.Drawing.Color.DarkGreen
        Me.gfbAccept.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbAccept.ForeColor = System.Drawing.Color.White
        Me.gfbAccept.Location = New System.Drawing.Point(39, 76)
        Me.gfbAccept.Name = "gfbAccept"
        Me.gfbAccept.Size = New System.Drawing.Size(94, 30)
        Me.gfbAccept.StartColor = System.Drawing.Color.LightGreen
        Me.gfbAccept.TabIndex = 24
        Me.gfbAccept.Text = "Accept"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 20)
        Me.Label1.Text = "Incoming call"
        '
        'pnlCallDetail
        '
        Me.pnlCallDetail.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlCallDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.pnlCallDetail.Controls.Add(Me.gfbHold)
        Me.pnlCallDetail.Controls.Add(Me.picCallStatus)
        Me.pnlCallDetail.Controls.Add(Me.gfbCallEnd)
        Me.pnlCallDetail.Controls.Add(Me.lblCallTimer)
        Me.pnlCallDetail.Controls.Add(Me.lblCalledParty)
        Me.pnlCallDetail.Controls.Add(Me.lblCallStatus)
        Me.pnlCallDetail.Location = New System.Drawing.Point(0, 0)
        Me.pnlCallDetail.Name = "pnlCallDetail"
        Me.pnlCallDetail.Size = New System.Drawing.Size(240, 110)
        Me.pnlCallDetail.Visible = False
        '
        'gfbHold
        '
        Me.gfbHold.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbHold.ForeColor = System.Drawing.Color.White
        Me.gfbHold.Location = New System.Drawing.Point(39, 74)
        Me.gfbHold.Name = "gfbHold"
        Me.gfbHold.Size = New System.Drawing.Size(94, 30)
        Me.gfbHold.TabIndex = 19
        Me.gfbHold.Text = "Hold call"
        '
        'picCallStatus
        '
        Me.picCallStatus.BackColor = System.Drawing.Color.Transparent
        Me.picCallStatus.Image = CType(resources.GetObject("picCallStatus.Image"), System.Drawing.Image)
        Me.picCallStatus.Location = New System.Drawing.Point(1, 1)
        Me.picCallStatus.Name = "picCallStatus"
        Me.picCallStatus.Size = New System.Drawing.Size(20, 20)
        Me.picCallStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'gfbCallEnd
        '
        Me.gfbCallEnd.EndColor = System.Drawing.Color.Red
        Me.gfbCallEnd.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbCallEnd.ForeColor = System.Drawing.Color.White
        Me.gfbCallEnd.Location = New System.Drawing.Point(139, 74)
        Me.gfbCallEnd.Name = "gfbCallEnd"
        Me.gfbCallEnd.Size = New System.Drawing.Size(94, 30)
        Me.gfbCallEnd.StartColor = System.Drawing.Color.Salmon
        Me.gfbCallEnd.TabIndex = 1
        Me.gfbCallEnd.Text = "End call"
        '
        'lblCallTimer
        '
        Me.lblCallTimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.lblCallTimer.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallTimer.ForeColor = System.Drawing.Color.White
        Me.lblCallTimer.Location = New System.Drawing.Point(1, 48)
        Me.lblCallTimer.Name = "lblCallTimer"
        Me.lblCallTimer.Size = New System.Drawing.Size(236, 22)
        Me.lblCallTimer.Text = "Call Timer"
        '
        'lblCalledParty
        '
        Me.lblCalledParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.lblCalledParty.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblCalledParty.ForeColor = System.Drawing.Color.White
        Me.lblCalledParty.Location = New System.Drawing.Point(1, 24)
        Me.lblCalledParty.Name = "lblCalledParty"
        Me.lblCalledParty.Size = New System.Drawing.Size(236, 22)
        Me.lblCalledParty.Text = "Called Party"
        '
        'lblCallStatus
        '
        Me.lblCallStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.lblCallStatus.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblCallStatus.ForeColor = System.Drawing.Color.White
        Me.lblCallStatus.Location = New System.Drawing.Point(21, 1)
        Me.lblCallStatus.Name = "lblCallStatus"
        Me.lblCallStatus.Size = New System.Drawing.Size(153, 22)
        Me.lblCallStatus.Text = "Call Status"
        '
        'TimerCallDuration
        '
        Me.TimerCallDuration.Interval = 1000
        '
        'picadver
        '
        Me.picadver.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picadver.Location = New System.Drawing.Point(2, 3)
        Me.picadver.Name = "picadver"
        Me.picadver.Size = New System.Drawing.Size(100, 60)
        '
        'chkSpeaker
        '
        Me.chkSpeaker.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkSpeaker.ForeColor = System.Drawing.Color.Gold
        Me.chkSpeaker.Location = New System.Drawing.Point(4, 1)
        Me.chkSpeaker.Name = "chkSpeaker"
        Me.chkSpeaker.Size = New System.Drawing.Size(99, 20)
        Me.chkSpeaker.TabIndex = 15
        Me.chkSpeaker.Text = "Speaker Phone"
        '
        'pnlSoundControls
        '
        Me.pnlSoundControls.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlSoundControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlSoundControls.Controls.Add(Me.chkSpeaker)
        Me.pnlSoundControls.Location = New System.Drawing.Point(0, 110)
        Me.pnlSoundControls.Name = "pnlSoundControls"
        Me.pnlSoundControls.Size = New System.Drawing.Size(240, 70)
        '
        'TimerIncoming
        '
        Me.TimerIncoming.Interval = 1000
        '
        'pnlCallOption
        '
        Me.pnlCallOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.pnlCallOption.Controls.Add(Me.ListBoxCallType)
        Me.pnlCallOption.Location = New System.Drawing.Point(0, 80)
        Me.pnlCallOption.Name = "pnlCallOption"
        Me.pnlCallOption.Size = New System.Drawing.Size(240, 120)
        Me.pnlCallOption.Visible = False
        '
        'ListBoxCallType
        '
        Me.ListBoxCallType.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxCallType.DataSource = Nothing
        Me.ListBoxCallType.DisplayMember = Nothing
        Me.ListBoxCallType.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxCallType.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxCallType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxCallType.ImageList = Nothing
        Me.ListBoxCallType.ItemHeight = 30
        Me.ListBoxCallType.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxCallType.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxCallType.Name = "ListBoxCallType"
        Me.ListBoxCallType.SelectedIndex = -1
        Me.ListBoxCallType.ShowLines = False
        Me.ListBoxCallType.Size = New System.Drawing.Size(240, 90)
        Me.ListBoxCallType.TabIndex = 0
        Me.ListBoxCallType.WrapText = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.Panel1.Controls.Add(Me.picadver)
        Me.Panel1.Location = New System.Drawing.Point(0, 204)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 64)
        '
        'frmCall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlCallDetail)
        Me.Controls.Add(Me.pnlIncoming)
        Me.Controls.Add(Me.pnlCallOption)
        Me.Controls.Add(Me.pnlSoundControls)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmCall"
        Me.pnlIncoming.ResumeLayout(False)
        Me.pnlCallDetail.ResumeLayout(False)
        Me.pnlSoundControls.ResumeLayout(False)
        Me.pnlCallOption.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlIncoming As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlCallDetail As System.Windows.Forms.Panel
    Friend WithEvents picCallStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallTimer As System.Windows.Forms.Label
    Friend WithEvents lblCalledParty As System.Windows.Forms.Label
    Friend WithEvents lblCallStatus As System.Windows.Forms.Label
    Friend WithEvents TimerCallDuration As System.Windows.Forms.Timer
    Friend WithEvents picadver As System.Windows.Forms.PictureBox
    Friend WithEvents chkSpeaker As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSoundControls As System.Windows.Forms.Panel
    Friend WithEvents lblIncomingCallTimer As System.Windows.Forms.Label
    Friend WithEvents TimerIncoming As System.Windows.Forms.Timer
    Friend WithEvents lblIncomingCallStatus As System.Windows.Forms.Label
    Friend WithEvents lblIncoming As System.Windows.Forms.Label
    Friend WithEvents pnlCallOption As System.Windows.Forms.Panel
    Friend WithEvents ListBoxCallType As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents TimerSpeakerOnOff As System.Windows.Forms.Timer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents gfbCallEnd As GradientFilledButton
    Friend WithEvents gfbHold As GradientFilledButton
    Friend WithEvents gfbAccept As GradientFilledButton
    Friend WithEvents gfbReject As GradientFilledButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
