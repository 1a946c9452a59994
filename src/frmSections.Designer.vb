<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSections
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
        Me.pnlHolder = New System.Windows.Forms.Panel
        Me.sliderList1 = New ARBOControls.PPC.SliderList.SliderList
        Me.SliderList2 = New ARBOControls.PPC.SliderList.SliderList
        Me.pnlCommands = New System.Windows.Forms.Panel
        Me.pbBack = New System.Windows.Forms.PictureBox
        Me.pbSettings = New System.Windows.Forms.PictureBox
        Me.pbAbout = New System.Windows.Forms.PictureBox
        Me.pbExit = New System.Windows.Forms.PictureBox
        Me.pbHeader = New System.Windows.Forms.PictureBox
        Me.pbSync = New System.Windows.Forms.PictureBox
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.pnlHolder.SuspendLayout()
        Me.pnlCommands.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHolder
        '
        Me.pnlHolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.pnlHolder.Controls.Add(Me.sliderList1)
        Me.pnlHolder.Controls.Add(Me.SliderList2)
        Me.pnlHolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHolder.Location = New System.Drawing.Point(0, 20)
        Me.pnlHolder.Name = "pnlHolder"
        Me.pnlHolder.Size = New System.Drawing.Size(240, 270)
        '
        'sliderList1
        '
        Me.sliderList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.sliderList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sliderList1.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold)
        Me.sliderList1.ForeColor = System.Drawing.Color.White
        Me.sliderList1.IndicatorColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sliderList1.Location = New System.Drawing.Point(0, 0)
        Me.sliderList1.Name = "sliderList1"
        Me.sliderList1.ShowIndicator = False
        Me.sliderList1.Size = New System.Drawing.Size(240, 270)
        Me.sliderList1.TabIndex = 11
        Me.sliderList1.TopIndex = 0
        '
        'SliderList2
        '
        Me.SliderList2.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.SliderList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SliderList2.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold)
        Me.SliderList2.ForeColor = System.Drawing.Color.White
        Me.SliderList2.IndicatorColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SliderList2.Location = New System.Drawing.Point(0, 0)
        Me.SliderList2.Name = "SliderList2"
        Me.SliderList2.ShowIndicator = False
        Me.SliderList2.Size = New System.Drawing.Size(240, 270)
        Me.SliderList2.TabIndex = 12
        Me.SliderList2.TopIndex = 0
        Me.SliderList2.Visible = False
        '
        'pnlCommands
        '
        Me.pnlCommands.BackColor = System.Drawing.Color.Black
        Me.pnlCommands.Controls.Add(Me.pbBack)
        Me.pnlCommands.Controls.Add(Me.pbSettings)
        Me.pnlCommands.Controls.Add(Me.pbAbout)
        Me.pnlCommands.Controls.Add(Me.pbExit)
        Me.pnlCommands.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCommands.Location = New System.Drawing.Point(0, 290)
        Me.pnlCommands.Name = "pnlCommands"
        Me.pnlCommands.Size = New System.Drawing.Size(240, 30)
        '
        'pbBack
        '
        Me.pbBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pbBack.BackColor = System.Drawing.Color.Black
        Me.pbBack.Location = New System.Drawing.Point(105, 0)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.Size = New System.Drawing.Size(30, 30)
        Me.pbBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbBack.Visible = False
        '
        'pbSettings
        '
        Me.pbSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSettings.BackColor = System.Drawing.Color.Black
        Me.pbSettings.Location = New System.Drawing.Point(170, 0)
        Me.pbSettings.Name = "pbSettings"
        Me.pbSettings.Size = New System.Drawing.Size(30, 30)
        Me.pbSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbAbout
        '
        Me.pbAbout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbAbout.BackColor = System.Drawing.Color.Black
        Me.pbAbout.Location = New System.Drawing.Point(210, 0)
        Me.pbAbout.Name = "pbAbout"
        Me.pbAbout.Size = New System.Drawing.Size(30, 30)
        Me.pbAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbExit
        '
        Me.pbExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbExit.BackColor = System.Drawing.Color.Black
        Me.pbExit.Location = New System.Drawing.Point(0, 0)
        Me.pbExit.Name = "pbExit"
        Me.pbExit.Size = New System.Drawing.Size(30, 30)
        Me.pbExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbHeader
        '
        Me.pbHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.pbHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbHeader.Location = New System.Drawing.Point(0, 0)
        Me.pbHeader.Name = "pbHeader"
        Me.pbHeader.Size = New System.Drawing.Size(240, 20)
        Me.pbHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbSync
        '
        Me.pbSync.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbSync.Location = New System.Drawing.Point(220, 0)
        Me.pbSync.Name = "pbSync"
        Me.pbSync.Size = New System.Drawing.Size(20, 20)
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Black
        Me.pnlHeader.Controls.Add(Me.pbSync)
        Me.pnlHeader.Controls.Add(Me.pbHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(240, 20)
        '
        'frmSections
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlHolder)
        Me.Controls.Add(Me.pnlCommands)
        Me.Controls.Add(Me.pnlHeader)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frmSections"
        Me.Text = "TelteNia Mobile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlHolder.ResumeLayout(False)
        Me.pnlCommands.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHolder As System.Windows.Forms.Panel
    Friend WithEvents pnlCommands As System.Windows.Forms.Panel
    Friend WithEvents pbExit As System.Windows.Forms.PictureBox
    Friend WithEvents pbAbout As System.Windows.Forms.PictureBox
    Friend WithEvents pbHeader As System.Windows.Forms.PictureBox
    Friend WithEvents sliderList1 As ARBOControls.PPC.SliderList.SliderList
    Friend WithEvents pbSettings As System.Windows.Forms.PictureBox
    Friend WithEvents pbBack As System.Windows.Forms.PictureBox
    Friend WithEvents SliderList2 As ARBOControls.PPC.SliderList.SliderList
    Friend WithEvents pbSync As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
End Class
