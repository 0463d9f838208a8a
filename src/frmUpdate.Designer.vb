<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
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
        Me.pbProgress = New System.Windows.Forms.ProgressBar
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblRec = New System.Windows.Forms.Label
        Me.lblMan = New System.Windows.Forms.Label
        Me.gfbUpdate = New GalnoRo.GradientFilledButton
        Me.gfbOption = New GalnoRo.GradientFilledButton
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.SuspendLayout()
        '
        'pbProgress
        '
        Me.pbProgress.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pbProgress.Location = New System.Drawing.Point(3, 202)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(234, 20)
        Me.pbProgress.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblInfo.ForeColor = System.Drawing.Color.White
        Me.lblInfo.Location = New System.Drawing.Point(2, 5)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(236, 34)
        Me.lblInfo.Text = "You are running latest version of Mobile Dialer."
        '
        'lblRec
        '
        Me.lblRec.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblRec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblRec.ForeColor = System.Drawing.Color.White
        Me.lblRec.Location = New System.Drawing.Point(3, 125)
        Me.lblRec.Name = "lblRec"
        Me.lblRec.Size = New System.Drawing.Size(236, 71)
        Me.lblRec.Text = "Click the button below to download and install the latest version.     Mobile Dia" & _
            "ler will restart automatically once installation is done. "
        Me.lblRec.Visible = False
        '
        'lblMan
        '
        Me.lblMan.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblMan.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblMan.ForeColor = System.Drawing.Color.White
        Me.lblMan.Location = New System.Drawing.Point(3, 48)
        Me.lblMan.Name = "lblMan"
        Me.lblMan.Size = New System.Drawing.Size(236, 72)
        Me.lblMan.Text = "This is a required update. You will not be able to continue using Mobile Dialer u" & _
            "ntil this update is performed."
        Me.lblMan.Visible = False
        '
        'gfbUpdate
        '
        Me.gfbUpdate.EndColor = System.Drawing.Color.DarkGreen
        Me.gfbUpdate.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbUpdate.ForeColor = System.Drawing.Color.White
        Me.gfbUpdate.Location = New System.Drawing.Point(15, 228)
        Me.gfbUpdate.Name = "gfbUpdate"
        Me.gfbUpdate.Size = New System.Drawing.Size(100, 30)
        Me.gfbUpdate.StartColor = System.Drawing.Color.LightGreen
        Me.gfbUpdate.TabIndex = 10
        Me.gfbUpdate.Text = "Upgrade now"
        '
        'gfbOption
        '
        Me.gfbOption.EndColor = System.Drawing.Color.DarkGreen
        Me.gfbOption.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.gfbOption.ForeColor = System.Drawing.Color.White
        Me.gfbOption.Location = New System.Drawing.Point(125, 228)
        Me.gfbOption.Name = "gfbOption"
        Me.gfbOption.Size = New System.Drawing.Size(100, 30)
        Me.gfbOption.StartColor = System.Drawing.Color.LightGreen
        Me.gfbOption.TabIndex = 15
        '
        'Timer1
        '
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.gfbOption)
        Me.Controls.Add(Me.gfbUpdate)
        Me.Controls.Add(Me.lblMan)
        Me.Controls.Add(Me.lblRec)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pbProgress)
        Me.MinimizeBox = False
        Me.Name = "frmUpdate"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblRec As System.Windows.Forms.Label
    Friend WithEvents lblMan As System.Windows.Forms.Label
    Friend WithEvents gfbUpdate As GalnoRo.GradientFilledButton
    Friend WithEvents gfbOption As GalnoRo.GradientFilledButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
