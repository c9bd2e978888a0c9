<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PicturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddPicturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NextPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FullScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SlideShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TipOfTheDayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbNew = New System.Windows.Forms.ToolStripButton
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
        Me.tsbNext = New System.Windows.Forms.ToolStripButton
        Me.tsbLast = New System.Windows.Forms.ToolStripButton
        Me.tsbAddPictures = New System.Windows.Forms.ToolStripButton
        Me.tsbFullScreen = New System.Windows.Forms.ToolStripButton
        Me.tsbSlideShow = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tvCats = New System.Windows.Forms.TreeView
        Me.panDetails = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPhone2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.picImage = New System.Windows.Forms.PictureBox
        Me.lblImageNote = New System.Windows.Forms.Label
        Me.dlgOpenImages = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.panDetails.SuspendLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntryToolStripMenuItem, Me.PicturesToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.EntryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.SaveToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.FirstToolStripMenuItem, Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.LastToolStripMenuItem})
        Me.EntryToolStripMenuItem.Text = "&Friends && Places"
        Me.NewToolStripMenuItem.Text = "&New"
        Me.SaveToolStripMenuItem.Text = "&Save"
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        Me.FirstToolStripMenuItem.Text = "&First"
        Me.PreviousToolStripMenuItem.Text = "&Previous"
        Me.NextToolStripMenuItem.Text = "Ne&xt"
        Me.LastToolStripMenuItem.Text = "&Last"
        Me.PicturesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPicturesToolStripMenuItem, Me.NextPictureToolStripMenuItem, Me.FullScreenToolStripMenuItem, Me.SlideShowToolStripMenuItem})
        Me.PicturesToolStripMenuItem.Text = "&Pictures"
        Me.AddPicturesToolStripMenuItem.Text = "&Add Pictures ..."
        Me.NextPictureToolStripMenuItem.Text = "&Next Picture"
        Me.FullScreenToolStripMenuItem.Text = "&Full Screen"
        Me.SlideShowToolStripMenuItem.Text = "&Slide Show"
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem})
        Me.ViewToolStripMenuItem.Text = "&View"
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.Text = "&Tool Bar"
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TipOfTheDayToolStripMenuItem, Me.RegisterToolStripMenuItem, Me.SupportToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem})
        Me.HelpToolStripMenuItem.Text = "&Help"
        Me.TipOfTheDayToolStripMenuItem.Text = "&Tip of the Day"
        Me.RegisterToolStripMenuItem.Text = "&Register ..."
        Me.SupportToolStripMenuItem.Text = "&Support ..."
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for &Updates ..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbSave, Me.tsbDelete, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.tsbAddPictures, Me.tsbFullScreen, Me.tsbSlideShow})
        Me.tsbNew.Text = "New"
        Me.tsbSave.Text = "Save"
        Me.tsbDelete.Text = "Delete"
        Me.tsbFirst.Text = "First"
        Me.tsbPrevious.Text = "Previous"
        Me.tsbNext.Text = "Next"
        Me.tsbLast.Text = "Last"
        Me.tsbAddPictures.Text = "Add Pictures"
        Me.tsbFullScreen.Text = "Full Screen"
        Me.tsbSlideShow.Text = "Slide Show"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        '
        'tvCats
        '
        Me.tvCats.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvCats.HideSelection = False
        Me.tvCats.Width = 200
        '
        'panDetails
        '
        Me.panDetails.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtName, Me.Label2, Me.txtAddress, Me.Label3, Me.txtPhone, Me.Label4, Me.txtPhone2, Me.Label5, Me.txtNote, Me.picImage, Me.lblImageNote})
        Me.panDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.SetBounds(8, 8, 80, 20)
        Me.Label1.Text = "Name"
        Me.txtName.SetBounds(90, 8, 380, 20)
        Me.Label2.SetBounds(8, 34, 80, 20)
        Me.Label2.Text = "Address"
        Me.txtAddress.SetBounds(90, 34, 380, 20)
        Me.Label3.SetBounds(8, 60, 80, 20)
        Me.Label3.Text = "Phone"
        Me.txtPhone.SetBounds(90, 60, 150, 20)
        Me.Label4.SetBounds(250, 60, 60, 20)
        Me.Label4.Text = "Phone 2"
        Me.txtPhone2.SetBounds(320, 60, 150, 20)
        Me.Label5.SetBounds(8, 86, 80, 20)
        Me.Label5.Text = "Note"
        Me.txtNote.Multiline = True
        Me.txtNote.SetBounds(90, 86, 380, 60)
        Me.picImage.BackColor = System.Drawing.Color.Black
        Me.picImage.SetBounds(90, 154, 380, 200)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.lblImageNote.SetBounds(90, 358, 380, 20)
        Me.lblImageNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgOpenImages
        '
        Me.dlgOpenImages.Filter = "Pictures|*.jpg;*.jpeg;*.png;*.gif;*.bmp|All Files|*.*"
        Me.dlgOpenImages.Multiselect = True
        Me.dlgOpenImages.Title = "Add Pictures"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(696, 465)
        Me.Controls.Add(Me.panDetails)
        Me.Controls.Add(Me.tvCats)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "My Travels"
        Me.MenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.panDetails.ResumeLayout(False)
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddPicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SlideShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipOfTheDayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddPictures As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFullScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSlideShow As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tvCats As System.Windows.Forms.TreeView
    Friend WithEvents panDetails As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblImageNote As System.Windows.Forms.Label
    Friend WithEvents dlgOpenImages As System.Windows.Forms.OpenFileDialog

End Class
