Imports Product_Registration

''' <summary>
''' Holds one current entry (oCat) and one shown picture (oImage, numbered lImage); the text boxes,
''' tree and picture box are filled from them, and edits flow back through the entry's properties.
''' </summary>
Public Class frmMain
#Region "Private Members..."
    Private Const PRODUCT_ID As Long = 1002
    Private Const DATA_FILE As String = "MyTravels.xml"
    Private oReg As clReg
    Private oFriends As cMyFriends
    Private oCat As cCat
    Private oImage As cImage
    ''' <summary>
    ''' The form's own 1-based number for the shown picture, 0 when none; it is kept apart from the
    ''' entry's cursor and passed to frmFullScreen as the picture to start on.
    ''' </summary>
    Private lImage As Long = 0
    ''' <summary>
    ''' Set while an entry is put into the text boxes, so that showing it is not taken for an edit
    ''' </summary>
    Private bShowing As Boolean = False
#End Region

    Private Function newReg() As clReg
        Return New clReg(PRODUCT_ID, Application.ProductVersion, "My Travels", Application.LocalUserAppDataPath, DATA_FILE)
    End Function

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oReg = newReg()
        ' A new data folder gets the data file of an earlier version, or the one shipped with the
        ' program, and clReg then writes its Reg dataset into it
        If Not IO.File.Exists(oReg.DataFilePath & oReg.DataFile) Then
            oReg.checkForUpdatedDataFile(oReg.AppVersion)
            ' A second clReg is made once the data file is in place, and the checks below use this
            ' one.
            oReg = newReg()
        End If
        ' Or evaluates every term; closing here leaves oFriends Nothing, so FormClosing skips its
        ' save prompt and settings.
        If oReg.MajorFailure Or Not (oReg.IsRegistered Or oReg.IsValidTrial) Then
            Me.Close()
            Exit Sub
        End If

        oFriends = New cMyFriends(oReg)
        oFriends.InitializeAppSettings()
        ' Bounds are set while the window is still in its current state, before the saved state is
        ' applied, so a maximized window still has them as its normal bounds.
        Me.SetBounds(oFriends.AppLeft, oFriends.AppTop, oFriends.AppWidth, oFriends.AppHeight)
        Me.WindowState = CType(oFriends.AppMode, FormWindowState)
        ToolStrip1.Visible = oFriends.AppShowToolBar
        ToolBarToolStripMenuItem.Checked = oFriends.AppShowToolBar
        StatusStrip1.Visible = oFriends.AppShowStatusBar
        StatusBarToolStripMenuItem.Checked = oFriends.AppShowStatusBar

        oReg.ShowTipOfDay()
        oFriends.loadCatCollection()
        For Each oItem As cCat In oFriends.FriendsAndPlacesCollection
            ' Entry 7 becomes the node keyed CAT7; the key is how showCat, Details_TextChanged and
            ' Delete_Click find it, and the Tag is how AfterSelect finds the entry.
            tvCats.Nodes.Add("CAT" & oItem.CatID, oItem.CatName).Tag = oItem.CatID
        Next
        ' With no entries FirstItem gives Nothing, showCat returns at once and the form stays
        ' empty.
        showCat(oFriends.FirstItem)
        showRegistration()
    End Sub

    Private Sub showRegistration()
        If oReg.IsRegistered Then
            lblStatus.Text = "Registered to " & oReg.RegName
        Else
            lblStatus.Text = "Trial Version: " & oReg.TrialDaysLeft & " Days Left"
        End If
    End Sub

    Private Sub showCat(ByVal cat As cCat)
        If cat Is Nothing Then Exit Sub
        oCat = cat
        ' Filling the boxes raises TextChanged; bShowing makes Details_TextChanged ignore it, so
        ' showing an entry never flags it.
        bShowing = True
        txtName.Text = oCat.CatName
        txtAddress.Text = oCat.Address
        txtPhone.Text = oCat.Phone
        txtPhone2.Text = oCat.Phone2
        txtNote.Text = oCat.Note
        bShowing = False
        ' Selecting the node raises AfterSelect, which finds oCat already on this ID and so does
        ' not call showCat again.
        tvCats.SelectedNode = tvCats.Nodes("CAT" & oCat.CatID)
        ' showImage sets lImage back to 0 when the entry has no pictures.
        lImage = 1
        showImage(oCat.FirstImage)
    End Sub

    Private Sub showImage(ByVal image As cImage)
        oImage = image
        If oImage Is Nothing Then
            lImage = 0
            picImage.Image = Nothing
            lblImageNote.Text = ""
        Else
            picImage.Image = MyTravels.Image.FromFile(oReg.DataFilePath & oImage.ImageFileName)
            lblImageNote.Text = oImage.Note
        End If
    End Sub

    Private Sub Details_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtAddress.TextChanged, txtPhone.TextChanged, txtPhone2.TextChanged, txtNote.TextChanged
        ' A change in any one box copies all five into the entry, and setDetail flags only the
        ' details that differ.
        If bShowing Or oCat Is Nothing Then Exit Sub
        oCat.CatName = txtName.Text
        oCat.Address = txtAddress.Text
        oCat.Phone = txtPhone.Text
        oCat.Phone2 = txtPhone2.Text
        oCat.Note = txtNote.Text
        ' Keeps the tree text in step with the name as it is typed.
        tvCats.Nodes("CAT" & oCat.CatID).Text = oCat.CatName
    End Sub

    Private Sub tvCats_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCats.AfterSelect
        ' Tag holds the CatID; the check stops the selection made by showCat itself from showing
        ' the entry a second time.
        If oCat Is Nothing OrElse CLng(e.Node.Tag) <> oCat.CatID Then showCat(oFriends.GetItem(CLng(e.Node.Tag)))
    End Sub

    Private Sub New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, tsbNew.Click
        Dim oNew As cCat = oFriends.AddFriend()
        If oNew Is Nothing Then Exit Sub
        tvCats.Nodes.Add("CAT" & oNew.CatID, oNew.CatName).Tag = oNew.CatID
        showCat(oNew)
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, tsbSave.Click
        oFriends.SaveItemChanges()
    End Sub

    Private Sub Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click, tsbDelete.Click
        If oCat Is Nothing Then Exit Sub
        oFriends.DeleteItem(oCat.CatID)
        ' The entry still being in the collection means the delete did not happen, and the form is
        ' left as it was.
        If oFriends.FriendsAndPlacesCollection.Contains("CAT" & oCat.CatID) Then Exit Sub
        tvCats.Nodes.RemoveByKey("CAT" & oCat.CatID)
        oCat = Nothing
        bShowing = True
        ' oCat is already Nothing, so Details_TextChanged returns early while the boxes are
        ' cleared.
        For Each oBox As TextBox In New TextBox() {txtName, txtAddress, txtPhone, txtPhone2, txtNote}
            oBox.Text = ""
        Next
        bShowing = False
        ' Cleared here because showCat returns without touching the picture when no entry is left.
        showImage(Nothing)
        showCat(oFriends.FirstItem)
    End Sub

    Private Sub First_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstToolStripMenuItem.Click, tsbFirst.Click
        showCat(oFriends.FirstItem)
    End Sub

    Private Sub Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousToolStripMenuItem.Click, tsbPrevious.Click
        showCat(oFriends.PreviousItem)
    End Sub

    Private Sub Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextToolStripMenuItem.Click, tsbNext.Click
        showCat(oFriends.NextItem)
    End Sub

    Private Sub Last_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastToolStripMenuItem.Click, tsbLast.Click
        showCat(oFriends.LastItem)
    End Sub

    Private Sub AddPictures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddPicturesToolStripMenuItem.Click, tsbAddPictures.Click
        ' OrElse shows the file dialog only when an entry is selected.
        If oCat Is Nothing OrElse dlgOpenImages.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim frmAdd As New frmAddImage
        For Each sFile As String In dlgOpenImages.FileNames
            frmAdd.picAdd.Image = MyTravels.Image.FromFile(sFile)
            frmAdd.txtNotes.Text = ""
            frmAdd.ShowDialog(Me)
            ' One frmAddImage is reused for every chosen file; bAdd is read after each ShowDialog
            ' to decide whether that file is copied in with its note.
            If frmAdd.bAdd Then oCat.AddImage(sFile, frmAdd.txtNotes.Text)
        Next
        frmAdd.Dispose()
        ' Under Mono a dialog that ends by hiding itself, as frmAddImage does, leaves its owner disabled
        Me.Enabled = True
        lImage = 1
        showImage(oCat.FirstImage)
    End Sub

    Private Sub NextPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextPictureToolStripMenuItem.Click
        If oCat Is Nothing Then Exit Sub
        ' Past the last picture the first one is shown again, as in the slide show
        lImage += 1
        ' With three pictures and lImage at 3, lImage becomes 4, GetImage returns Nothing and the
        ' first picture follows; with none, FirstImage is Nothing and showImage sets lImage to 0.
        Dim oNext As cImage = oCat.GetImage(lImage)
        If oNext Is Nothing Then
            lImage = 1
            oNext = oCat.FirstImage
        End If
        showImage(oNext)
    End Sub

    Private Sub FullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FullScreenToolStripMenuItem.Click, tsbFullScreen.Click, SlideShowToolStripMenuItem.Click, tsbSlideShow.Click
        If oImage Is Nothing Then Exit Sub
        ' Both buttons share this handler; the last argument is True only for the slide show
        ' items, and lImage makes the window start on the picture shown here.
        Dim frmFull As New frmFullScreen(oReg, oCat, lImage, sender Is SlideShowToolStripMenuItem Or sender Is tsbSlideShow)
        frmFull.ShowDialog(Me)
        frmFull.Dispose()
    End Sub

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip1.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub TipOfTheDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TipOfTheDayToolStripMenuItem.Click
        oReg.ShowTipOfDay(True)
    End Sub

    Private Sub Register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        oReg.showRegistrationForm()
        ' Refreshes the status text after the registration form, whose outcome may change it.
        showRegistration()
    End Sub

    Private Sub Support_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        oReg.showSupportForm()
    End Sub

    Private Sub CheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        oReg.showUpdateForm()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If oFriends Is Nothing Then Exit Sub
        ' Yes saves and goes on, No goes on without saving, and Cancel sets e.Cancel so the form
        ' stays open and no settings are written.
        If oFriends.ChangesExist Then
            Select Case MsgBox("Save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, oReg.ProductName)
                Case MsgBoxResult.Yes
                    oFriends.SaveItemChanges()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        oFriends.AppMode = Me.WindowState
        ' Position and size are stored only for a normal window, so a maximized or minimized one
        ' does not replace the last normal bounds.
        If Me.WindowState = FormWindowState.Normal Then
            oFriends.AppLeft = Me.Left
            oFriends.AppTop = Me.Top
            oFriends.AppWidth = Me.Width
            oFriends.AppHeight = Me.Height
        End If
        oFriends.AppShowToolBar = ToolStrip1.Visible
        oFriends.AppShowStatusBar = StatusStrip1.Visible
        oFriends.SaveAppSettings()
    End Sub
End Class
