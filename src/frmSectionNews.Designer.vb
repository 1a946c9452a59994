<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSectionNews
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
        Me.pnlCommands = New System.Windows.Forms.Panel
        Me.lblLoad = New System.Windows.Forms.Label
        Me.pbNext = New System.Windows.Forms.PictureBox
        Me.pbPrev = New System.Windows.Forms.PictureBox
        Me.pbBack = New System.Windows.Forms.PictureBox
        Me.sliderList1 = New ARBOControls.PPC.SliderList.SliderList
        Me.pnlHolder = New System.Windows.Forms.Panel
        Me.lblSectionTitle = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.pbSync = New System.Windows.Forms.PictureBox
        Me.pbHeader = New System.Windows.Forms.PictureBox
        Me.pnlCommands.SuspendLayout()
        Me.pnlHolder.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCommands
        '
        Me.pnlCommands.BackColor = System.Drawing.Color.Black
        Me.pnlCommands.Controls.Add(Me.lblLoad)
        Me.pnlCommands.Controls.Add(Me.pbNext)
        Me.pnlCommands.Controls.Add(Me.pbPrev)
        Me.pnlCommands.Controls.Add(Me.pbBack)
        Me.pnlCommands.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCommands.Location = New System.Drawing.Point(0, 290)
        Me.pnlCommands.Name = "pnlCommands"
        Me.pnlCommands.Size = New System.Drawing.Size(240, 30)
        '
        'lblLoad
        '
        Me.lblLoad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.lblLoad.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblLoad.ForeColor = System.Drawing.Color.White
        Me.lblLoad.Location = New System.Drawing.Point(0, 0)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(240, 35)
        Me.lblLoad.Text = "loading..."
        Me.lblLoad.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLoad.Visible = False
        '
        'pbNext
        '
        Me.pbNext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbNext.BackColor = System.Drawing.Color.Black
        Me.pbNext.Location = New System.Drawing.Point(210, 0)
        Me.pbNext.Name = "pbNext"
        Me.pbNext.Size = New System.Drawing.Size(30, 30)
        Me.pbNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbPrev
        '
        Me.pbPrev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbPrev.BackColor = System.Drawing.Color.Black
        Me.pbPrev.Location = New System.Drawing.Point(0, 0)
        Me.pbPrev.Name = "pbPrev"
        Me.pbPrev.Size = New System.Drawing.Size(30, 30)
        Me.pbPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbBack
        '
        Me.pbBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pbBack.BackColor = System.Drawing.Color.Black
        Me.pbBack.Location = New System.Drawing.Point(105, 0)
        Me.pbBack.Name = "pbBack"
        Me.pbBack.Size = New System.Drawing.Size(30, 30)
        Me.pbBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'sliderList1
        '
        Me.sliderList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.sliderList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sliderList1.Font = New System.Drawing.Font("Segoe UI Light", 10.0!, System.Drawing.FontStyle.Regular)
        Me.sliderList1.ForeColor = System.Drawing.Color.White
        Me.sliderList1.IndicatorColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sliderList1.Location = New System.Drawing.Point(0, 20)
        Me.sliderList1.Name = "sliderList1"
        Me.sliderList1.ShowIndicator = True
        Me.sliderList1.Size = New System.Drawing.Size(240, 250)
        Me.sliderList1.TabIndex = 10
        Me.sliderList1.TopIndex = 0
        '
        'pnlHolder
        '
        Me.pnlHolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.pnlHolder.Controls.Add(Me.sliderList1)
        Me.pnlHolder.Controls.Add(Me.lblSectionTitle)
        Me.pnlHolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHolder.Location = New System.Drawing.Point(0, 20)
        Me.pnlHolder.Name = "pnlHolder"
        Me.pnlHolder.Size = New System.Drawing.Size(240, 270)
        '
        'lblSectionTitle
        '
        Me.lblSectionTitle.BackColor = System.Drawing.Color.Black
        Me.lblSectionTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSectionTitle.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular)
        Me.lblSectionTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSectionTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblSectionTitle.Name = "lblSectionTitle"
        Me.lblSectionTitle.Size = New System.Drawing.Size(240, 20)
        Me.lblSectionTitle.Text = "sectionname"
        Me.lblSectionTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'pbSync
        '
        Me.pbSync.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbSync.Location = New System.Drawing.Point(220, 0)
        Me.pbSync.Name = "pbSync"
        Me.pbSync.Size = New System.Drawing.Size(20, 20)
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
        'frmSectionNews
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlHolder)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlCommands)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frmSectionNews"
        Me.Text = "Daily News Mobile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlCommands.ResumeLayout(False)
        Me.pnlHolder.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCommands As System.Windows.Forms.Panel
    Friend WithEvents pbBack As System.Windows.Forms.PictureBox
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    Friend WithEvents sliderList1 As ARBOControls.PPC.SliderList.SliderList
    Friend WithEvents pnlHolder As System.Windows.Forms.Panel
    Friend WithEvents lblSectionTitle As System.Windows.Forms.Label
    Friend WithEvents pbPrev As System.Windows.Forms.PictureBox
    Friend WithEvents pbNext As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents pbSync As System.Windows.Forms.PictureBox
    Friend WithEvents pbHeader As System.Windows.Forms.PictureBox
End Class
