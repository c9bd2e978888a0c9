<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFullScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pic1 = New System.Windows.Forms.PictureBox
        Me.cmsFullScreenView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SlideShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tpicswap = New System.Windows.Forms.Timer(Me.components)
        Me.lblNotes = New System.Windows.Forms.Label
        Me.SpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedSlowestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedSlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedFastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeedFastestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsFullScreenView.SuspendLayout()
        Me.SuspendLayout()
        '
        'pic1
        '
        Me.pic1.BackColor = System.Drawing.Color.Black
        Me.pic1.ContextMenuStrip = Me.cmsFullScreenView
        Me.pic1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic1.Location = New System.Drawing.Point(0, 0)
        Me.pic1.Name = "pic1"
        Me.pic1.Size = New System.Drawing.Size(545, 449)
        Me.pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic1.TabIndex = 0
        Me.pic1.TabStop = False
        '
        'cmsFullScreenView
        '
        Me.cmsFullScreenView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.SlideShowToolStripMenuItem})
        Me.cmsFullScreenView.Name = "cmsFullScreenView"
        Me.cmsFullScreenView.Size = New System.Drawing.Size(153, 70)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.ShowShortcutKeys = False
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'SlideShowToolStripMenuItem
        '
        Me.SlideShowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartToolStripMenuItem, Me.StopToolStripMenuItem, Me.SpeedToolStripMenuItem})
        Me.SlideShowToolStripMenuItem.Name = "SlideShowToolStripMenuItem"
        Me.SlideShowToolStripMenuItem.ShowShortcutKeys = False
        Me.SlideShowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SlideShowToolStripMenuItem.Text = "Slide Show"
        '
        'StartToolStripMenuItem
        '
        Me.StartToolStripMenuItem.Name = "StartToolStripMenuItem"
        Me.StartToolStripMenuItem.ShowShortcutKeys = False
        Me.StartToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.StartToolStripMenuItem.Text = "Start"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.ShowShortcutKeys = False
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'tpicswap
        '
        Me.tpicswap.Interval = 500
        '
        'lblNotes
        '
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.ForeColor = System.Drawing.Color.GhostWhite
        Me.lblNotes.Location = New System.Drawing.Point(0, 385)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(545, 64)
        Me.lblNotes.TabIndex = 1
        Me.lblNotes.Text = "Label1"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpeedToolStripMenuItem
        '
        Me.SpeedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeedSlowestToolStripMenuItem, Me.SpeedSlowToolStripMenuItem, Me.SpeedNormalToolStripMenuItem, Me.SpeedFastToolStripMenuItem, Me.SpeedFastestToolStripMenuItem})
        Me.SpeedToolStripMenuItem.Name = "SpeedToolStripMenuItem"
        Me.SpeedToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedToolStripMenuItem.Text = "Speed"
        '
        'SpeedSlowestToolStripMenuItem
        '
        Me.SpeedSlowestToolStripMenuItem.Name = "SpeedSlowestToolStripMenuItem"
        Me.SpeedSlowestToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedSlowestToolStripMenuItem.Text = "Slowest"
        '
        'SpeedSlowToolStripMenuItem
        '
        Me.SpeedSlowToolStripMenuItem.Name = "SpeedSlowToolStripMenuItem"
        Me.SpeedSlowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedSlowToolStripMenuItem.Text = "Slow"
        '
        'SpeedNormalToolStripMenuItem
        '
        Me.SpeedNormalToolStripMenuItem.Name = "SpeedNormalToolStripMenuItem"
        Me.SpeedNormalToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedNormalToolStripMenuItem.Text = "Normal"
        '
        'SpeedFastToolStripMenuItem
        '
        Me.SpeedFastToolStripMenuItem.Name = "SpeedFastToolStripMenuItem"
        Me.SpeedFastToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedFastToolStripMenuItem.Text = "Fast"
        '
        'SpeedFastestToolStripMenuItem
        '
        Me.SpeedFastestToolStripMenuItem.Name = "SpeedFastestToolStripMenuItem"
        Me.SpeedFastestToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpeedFastestToolStripMenuItem.Text = "Fastest"
        '
        'frmFullScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 449)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.pic1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFullScreen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frmFullScreen"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsFullScreenView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmsFullScreenView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SlideShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpicswap As System.Windows.Forms.Timer
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents SpeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedSlowestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedSlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedFastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeedFastestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
