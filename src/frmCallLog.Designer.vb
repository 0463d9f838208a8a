<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCallLog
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gfbMiss = New GalnoRo.GradientFilledButton
        Me.gfbOut = New GalnoRo.GradientFilledButton
        Me.gfbAll = New GalnoRo.GradientFilledButton
        Me.CallList = New OpenNETCF.Windows.Forms.ListBox2
        Me.lblNoCalls = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.Panel1.Controls.Add(Me.gfbMiss)
        Me.Panel1.Controls.Add(Me.gfbOut)
        Me.Panel1.Controls.Add(Me.gfbAll)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 42)
        '
        'gfbMiss
        '
        Me.gfbMiss.EndColor = System.Drawing.Color.DimGray
        Me.gfbMiss.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbMiss.ForeColor = System.Drawing.Color.White
        Me.gfbMiss.Location = New System.Drawing.Point(165, 4)
        Me.gfbMiss.Name = "gfbMiss"
        Me.gfbMiss.Size = New System.Drawing.Size(72, 34)
        Me.gfbMiss.StartColor = System.Drawing.Color.LightGray
        Me.gfbMiss.TabIndex = 5
        Me.gfbMiss.Text = "Missed"
        '
        'gfbOut
        '
        Me.gfbOut.EndColor = System.Drawing.Color.DimGray
        Me.gfbOut.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbOut.ForeColor = System.Drawing.Color.White
        Me.gfbOut.Location = New System.Drawing.Point(80, 4)
        Me.gfbOut.Name = "gfbOut"
        Me.gfbOut.Size = New System.Drawing.Size(81, 34)
        Me.gfbOut.StartColor = System.Drawing.Color.LightGray
        Me.gfbOut.TabIndex = 4
        Me.gfbOut.Text = "Outgoing"
        '
        'gfbAll
        '
        Me.gfbAll.EndColor = System.Drawing.Color.DimGray
        Me.gfbAll.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.gfbAll.ForeColor = System.Drawing.Color.White
        Me.gfbAll.Location = New System.Drawing.Point(4, 4)
        Me.gfbAll.Name = "gfbAll"
        Me.gfbAll.Size = New System.Drawing.Size(72, 34)
        Me.gfbAll.StartColor = System.Drawing.Color.LightGray
        Me.gfbAll.TabIndex = 4
        Me.gfbAll.Text = "All"
        '
        'CallList
        '
        Me.CallList.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.CallList.DataSource = Nothing
        Me.CallList.DisplayMember = Nothing
        Me.CallList.DrawMode = OpenNETCF.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CallList.EvenItemColor = System.Drawing.Color.Empty
        Me.CallList.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.CallList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CallList.ImageList = Nothing
        Me.CallList.ItemHeight = 40
        Me.CallList.LineColor = System.Drawing.SystemColors.ControlText
        Me.CallList.Location = New System.Drawing.Point(0, 42)
        Me.CallList.Name = "CallList"
        Me.CallList.SelectedIndex = -1
        Me.CallList.ShowLines = False
        Me.CallList.Size = New System.Drawing.Size(240, 240)
        Me.CallList.TabIndex = 2
        Me.CallList.WrapText = False
        '
        'lblNoCalls
        '
        Me.lblNoCalls.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblNoCalls.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNoCalls.Location = New System.Drawing.Point(0, 150)
        Me.lblNoCalls.Name = "lblNoCalls"
        Me.lblNoCalls.Size = New System.Drawing.Size(240, 20)
        Me.lblNoCalls.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmCallLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.lblNoCalls)
        Me.Controls.Add(Me.CallList)
        Me.Controls.Add(Me.Panel1)
        Me.MinimizeBox = False
        Me.Name = "frmCallLog"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CallList As OpenNETCF.Windows.Forms.ListBox2
    Friend WithEvents lblNoCalls As System.Windows.Forms.Label
    Friend WithEvents gfbAll As GalnoRo.GradientFilledButton
    Friend WithEvents gfbOut As GalnoRo.GradientFilledButton
    Friend WithEvents gfbMiss As GalnoRo.GradientFilledButton
End Class
