<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.pbSplash = New System.Windows.Forms.PictureBox
        Me.tmrLoad = New System.Windows.Forms.Timer
        Me.progressBar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'pbSplash
        '
        Me.pbSplash.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pbSplash.BackColor = System.Drawing.Color.Black
        Me.pbSplash.Image = CType(resources.GetObject("pbSplash.Image"), System.Drawing.Image)
        Me.pbSplash.Location = New System.Drawing.Point(0, 0)
        Me.pbSplash.Name = "pbSplash"
        Me.pbSplash.Size = New System.Drawing.Size(240, 400)
        Me.pbSplash.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'tmrLoad
        '
        Me.tmrLoad.Enabled = True
        Me.tmrLoad.Interval = 1
        '
        'progressBar
        '
        Me.progressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.progressBar.Location = New System.Drawing.Point(0, 317)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(240, 3)
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.pbSplash)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.Text = "TelteNia Mobile"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbSplash As System.Windows.Forms.PictureBox
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
End Class
