<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServices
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServices))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picHome = New System.Windows.Forms.PictureBox()
        Me.picBuddies = New System.Windows.Forms.PictureBox()
        Me.picServices = New System.Windows.Forms.PictureBox()
        Me.picSettings = New System.Windows.Forms.PictureBox()
        Me.picChat = New System.Windows.Forms.PictureBox()
        Me.ListBoxServicesOptions = New OpenNETCF.Windows.Forms.ListBox2()
        Me.SuspendLayout()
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
        Me.picChat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ListBoxServicesOptions
        '
        Me.ListBoxServicesOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ListBoxServicesOptions.DataSource = Nothing
        Me.ListBoxServicesOptions.DisplayMember = Nothing
        Me.ListBoxServicesOptions.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBoxServicesOptions.EvenItemColor = System.Drawing.SystemColors.Control
        Me.ListBoxServicesOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxServicesOptions.ImageList = Nothing
        Me.ListBoxServicesOptions.ItemHeight = 30
        Me.ListBoxServicesOptions.LineColor = System.Drawing.SystemColors.ControlText
        Me.ListBoxServicesOptions.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxServicesOptions.Name = "ListBoxServicesOptions"
        Me.ListBoxServicesOptions.SelectedIndex = -1
        Me.ListBoxServicesOptions.ShowLines = False
        Me.ListBoxServicesOptions.Size = New System.Drawing.Size(240, 210)
        Me.ListBoxServicesOptions.TabIndex = 10
        Me.ListBoxServicesOptions.WrapText = False
        '
        'frmServices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.ListBoxServicesOptions)
        Me.Controls.Add(Me.picChat)
        Me.Controls.Add(Me.picSettings)
        Me.Controls.Add(Me.picServices)
        Me.Controls.Add(Me.picBuddies)
        Me.Controls.Add(Me.picHome)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmServices"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picHome As System.Windows.Forms.PictureBox
    Friend WithEvents picBuddies As System.Windows.Forms.PictureBox
    Friend WithEvents picServices As System.Windows.Forms.PictureBox
    Friend WithEvents picSettings As System.Windows.Forms.PictureBox
    Friend WithEvents picChat As System.Windows.Forms.PictureBox
    Friend WithEvents ListBoxServicesOptions As OpenNETCF.Windows.Forms.ListBox2
End Class
