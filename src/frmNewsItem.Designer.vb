<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewsItem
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
        Me.pnlNEWS = New System.Windows.Forms.Panel
        Me.pbEnlarge = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pbSmall = New System.Windows.Forms.PictureBox
        Me.pnlCommands = New System.Windows.Forms.Panel
        Me.pbOpenInBrowser = New System.Windows.Forms.PictureBox
        Me.pbEnlargeText = New System.Windows.Forms.PictureBox
        Me.pbDislargeText = New System.Windows.Forms.PictureBox
        Me.pbBack = New System.Windows.Forms.PictureBox
        Me.pbPrev = New System.Windows.Forms.PictureBox
        Me.pbNext = New System.Windows.Forms.PictureBox
        Me.pbHeader = New System.Windows.Forms.PictureBox
        Me.tmrImg = New System.Windows.Forms.Timer
        Me.sliderList1 = New ARBOControls.PPC.SliderList.SliderList
        Me.pnlNEWS.SuspendLayout()
        Me.pnlCommands.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlNEWS
        '
        Me.pnlNEWS.BackColor = System.Drawing.Color.Transparent
        Me.pnlNEWS.Controls.Add(Me.pbEnlarge)
        Me.pnlNEWS.Controls.Add(Me.lblTitle)
        Me.pnlNEWS.Controls.Add(Me.pbSmall)
        Me.pnlNEWS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNEWS.Location = New System.Drawing.Point(0, 20)
        Me.pnlNEWS.Name = "pnlNEWS"
        Me.pnlNEWS.Size = New System.Drawing.Size(240, 50)
        '
        'pbEnlarge
        '
        Me.pbEnlarge.Location = New System.Drawing.Point(195, 37)
        Me.pbEnlarge.Name = "pbEnlarge"
        Me.pbEnlarge.Size = New System.Drawing.Size(12, 12)
        Me.pbEnlarge.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbEnlarge.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI Light", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(195, 50)
        Me.lblTitle.Text = "text text text text text text text text text text text text "
        '
        'pbSmall
        '
        Me.pbSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSmall.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.pbSmall.Location = New System.Drawing.Point(195, 0)
        Me.pbSmall.Name = "pbSmall"
        Me.pbSmall.Size = New System.Drawing.Size(45, 50)
        Me.pbSmall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbSmall.Visible = False
        '
        'pnlCommands
        '
        Me.pnlCommands.BackColor = System.Drawing.Color.Black
        Me.pnlCommands.Controls.Add(Me.pbOpenInBrowser)
        Me.pnlCommands.Controls.Add(Me.pbEnlargeText)
        Me.pnlCommands.Controls.Add(Me.pbDislargeText)
        Me.pnlCommands.Controls.Add(Me.pbBack)
        Me.pnlCommands.Controls.Add(Me.pbPrev)
        Me.pnlCommands.Controls.Add(Me.pbNext)
        Me.pnlCommands.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCommands.Location = New System.Drawing.Point(0, 290)
        Me.pnlCommands.Name = "pnlCommands"
        Me.pnlCommands.Size = New System.Drawing.Size(240, 30)
        '
        'pbOpenInBrowser
        '
        Me.pbOpenInBrowser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbOpenInBrowser.BackColor = System.Drawing.Color.Black
        Me.pbOpenInBrowser.Location = New System.Drawing.Point(177, 0)
        Me.pbOpenInBrowser.Name = "pbOpenInBrowser"
        Me.pbOpenInBrowser.Size = New System.Drawing.Size(30, 30)
        Me.pbOpenInBrowser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbEnlargeText
        '
        Me.pbEnlargeText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pbEnlargeText.BackColor = System.Drawing.Color.Black
        Me.pbEnlargeText.Location = New System.Drawing.Point(138, 0)
        Me.pbEnlargeText.Name = "pbEnlargeText"
        Me.pbEnlargeText.Size = New System.Drawing.Size(30, 30)
        Me.pbEnlargeText.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pbDislargeText
        '
        Me.pbDislargeText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pbDislargeText.BackColor = System.Drawing.Color.Black
        Me.pbDislargeText.Location = New System.Drawing.Point(72, 0)
        Me.pbDislargeText.Name = "pbDislargeText"
        Me.pbDislargeText.Size = New System.Drawing.Size(30, 30)
        Me.pbDislargeText.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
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
        'pbPrev
        '
        Me.pbPrev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbPrev.BackColor = System.Drawing.Color.Black
        Me.pbPrev.Location = New System.Drawing.Point(0, 0)
        Me.pbPrev.Name = "pbPrev"
        Me.pbPrev.Size = New System.Drawing.Size(30, 30)
        Me.pbPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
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
        'pbHeader
        '
        Me.pbHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbHeader.Location = New System.Drawing.Point(0, 0)
        Me.pbHeader.Name = "pbHeader"
        Me.pbHeader.Size = New System.Drawing.Size(240, 20)
        Me.pbHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'tmrImg
        '
        Me.tmrImg.Enabled = True
        Me.tmrImg.Interval = 500
        '
        'sliderList1
        '
        Me.sliderList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.sliderList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sliderList1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.sliderList1.ForeColor = System.Drawing.Color.White
        Me.sliderList1.IndicatorColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sliderList1.Location = New System.Drawing.Point(0, 70)
        Me.sliderList1.Name = "sliderList1"
        Me.sliderList1.ShowIndicator = False
        Me.sliderList1.Size = New System.Drawing.Size(240, 220)
        Me.sliderList1.TabIndex = 10
        Me.sliderList1.TopIndex = 0
        '
        'frmNewsItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.sliderList1)
        Me.Controls.Add(Me.pnlNEWS)
        Me.Controls.Add(Me.pbHeader)
        Me.Controls.Add(Me.pnlCommands)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frmNewsItem"
        Me.Text = "TelteNia Mobile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlNEWS.ResumeLayout(False)
        Me.pnlCommands.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlNEWS As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pbSmall As System.Windows.Forms.PictureBox
    Friend WithEvents pbEnlarge As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCommands As System.Windows.Forms.Panel
    Friend WithEvents pbPrev As System.Windows.Forms.PictureBox
    Friend WithEvents pbNext As System.Windows.Forms.PictureBox
    Friend WithEvents pbBack As System.Windows.Forms.PictureBox
    Friend WithEvents pbHeader As System.Windows.Forms.PictureBox
    Friend WithEvents tmrImg As System.Windows.Forms.Timer
    Friend WithEvents pbEnlargeText As System.Windows.Forms.PictureBox
    Friend WithEvents pbDislargeText As System.Windows.Forms.PictureBox
    Friend WithEvents pbOpenInBrowser As System.Windows.Forms.PictureBox
    Friend WithEvents sliderList1 As ARBOControls.PPC.SliderList.SliderList

End Class
