Imports Xunit
Imports DataStorageModule
Imports Product_Registration

Public Class FriendsTests
    Private Const DATA_FILE As String = "MyTravels.xml"

    ''' <summary>clReg on a new data folder holding a copy of the shipped data file</summary>
    Private Shared Function NewReg() As clReg
        ' Each call gets a folder of its own named with a fresh GUID, so tests never share a data
        ' file.
        Dim sFolder = IO.Path.Combine(IO.Path.GetTempPath(), "travels" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(sFolder)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DATA_FILE), IO.Path.Combine(sFolder, DATA_FILE))
        ' The product ID matches frmMain's PRODUCT_ID, so the registration data is read as it is
        ' for the program.
        Return New clReg(1002, "1.0.0.0", "My Travels", sFolder, DATA_FILE)
    End Function

    Private Shared Function NewFriends(ByVal oReg As clReg) As cMyFriends
        Dim oFriends As New cMyFriends(oReg)
        ' Fails the test at once if the entries can't be loaded from the data file.
        Assert.True(oFriends.loadCatCollection())
        Return oFriends
    End Function

    ''' <summary>A new picture file of the given size</summary>
    Private Shared Function NewPicture(ByVal width As Integer) As String
        Dim sFile = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".png")
        ' Only the width varies, so a test can tell pictures apart by reading back the width of a
        ' stored file.
        Using oBitmap As New Drawing.Bitmap(width, 4)
            oBitmap.Save(sFile, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return sFile
    End Function

    ''' <summary>Points Application.LocalUserAppDataPath, where frmMain keeps its data, at a new folder</summary>
    Private Shared Sub NewLocalAppData()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "xdg" & Guid.NewGuid.ToString("N")))
    End Sub

    ''' <summary>Runs a test's code on a thread of its own, where no dialog is expected</summary>
    Private Shared Sub RunQuiet(ByVal code As Action)
        ' Any dialog at all, a message box or the tip of the day, fails the test.
        Assert.Empty(Dialogs.Run(code).Seen)
    End Sub

    ''' <summary>Lets the form handle its events while the condition holds, for 20 seconds at most</summary>
    Private Shared Sub WaitWhile(ByVal condition As Func(Of Boolean))
        Dim dtEnd = Now.AddSeconds(20)
        ' And evaluates both terms; if the condition still holds after 20 seconds the loop ends
        ' and the asserts that follow fail.
        While condition() And Now < dtEnd
            Application.DoEvents()
        End While
    End Sub

    <Fact>
    Public Sub T1_FirstStartMakesTheDataFileReady()
        NewLocalAppData()
        Dim iEntries As Integer = -1
        ' The folder from NewLocalAppData holds no data file, so Load takes the first-start path.
        Dim oDialogs = Dialogs.Run(Sub()
                                       Dim frm As New frmMain
                                       frm.Show()
                                       iEntries = frm.tvCats.Nodes.Count
                                       Assert.StartsWith("Trial Version: ", frm.lblStatus.Text)
                                       frm.Close()
                                   End Sub)
        ' The tip of the day is the only dialog a first start shows; a registration or error
        ' dialog would show up here.
        Assert.Equal({"Tip Of The Day"}, oDialogs.Seen)
        ' The shipped data file holds no entries, so the tree starts empty.
        Assert.Equal(0, iEntries)
        Dim oData As New cldata
        Assert.True(oData.Open(Application.LocalUserAppDataPath, DATA_FILE))
        ' The Reg dataset is written into the new data file during the first start, and the
        ' shipped tips are still present.
        Assert.Equal(1, oData.GetDataSet("Reg").RowCount)
        Assert.True(oData.GetDataSet("Tips").RowCount > 0)
    End Sub

    <Fact>
    Public Sub T2_T3_AnEditedEntryIsSavedEncryptedAndLoadedAgain()
        RunQuiet(Sub()
                     Dim oReg = NewReg()
                     Dim oFriends = NewFriends(oReg)
                     Dim oCat = oFriends.AddFriend()
                     Assert.Equal("New Friend or Place", oCat.CatName)
                     ' A new entry with its default name does not count as a change until a detail
                     ' is edited.
                     Assert.False(oFriends.ChangesExist)
                     oCat.CatName = "Rome Cafe"
                     oCat.Address = "Via Roma 1"
                     oCat.Phone2 = "555 0101"
                     Assert.True(oFriends.ChangesExist)
                     oFriends.SaveItemChanges()
                     Assert.False(oFriends.ChangesExist)
                     ' The name is stored encrypted, so its plain text never appears in the file.
                     Assert.DoesNotContain("Rome Cafe", IO.File.ReadAllText(oReg.DataFilePath & DATA_FILE))

                     Dim oLoaded = NewFriends(oReg).GetItem(oCat.CatID)
                     Assert.Equal("Rome Cafe", oLoaded.CatName)
                     Assert.Equal("Via Roma 1", oLoaded.Address)
                     Assert.Equal("555 0101", oLoaded.Phone2)
                     ' Phone was never set, and it reads back as an empty string.
                     Assert.Equal("", oLoaded.Phone)

                     ' A save that can't reach the data file keeps the changes pending
                     oCat.Note = "Pending"
                     ' With the data file moved away the save can't open it, and the edited note
                     ' has to stay pending.
                     IO.File.Move(oReg.DataFilePath & DATA_FILE, oReg.DataFilePath & "away.xml")
                     oFriends.SaveItemChanges()
                     Assert.True(oFriends.ChangesExist)
                     IO.File.Move(oReg.DataFilePath & "away.xml", oReg.DataFilePath & DATA_FILE)
                 End Sub)
    End Sub

    <Fact>
    Public Sub T3_ClosingWithChangesAsksWhetherToSave()
        NewLocalAppData()
        Dim sAnswer As DialogResult = DialogResult.Cancel
        Dim bOpenAfterCancel As Boolean
        Dim oDialogs = Dialogs.Run(Sub()
                                       Dim frm As New frmMain
                                       frm.Show()
                                       frm.tsbNew.PerformClick()
                                       frm.txtName.Text = "Paris"
                                       frm.Close()
                                       bOpenAfterCancel = frm.Visible
                                       sAnswer = DialogResult.Yes
                                       frm.Close()
                                   End Sub, Sub(f) f.DialogResult = sAnswer)
        Assert.True(bOpenAfterCancel)
        ' Both Close calls asked; message boxes are seen as caption, colon and text.
        Assert.Equal(2, oDialogs.Seen.Where(Function(s) s.StartsWith("My Travels: Save your changes?")).Count)
        Dim oReg As clReg = Nothing
        ' Built inside Dialogs.Run so that any dialog it opens is answered; what it shows is not
        ' checked.
        Dialogs.Run(Sub() oReg = New clReg(1002, Application.ProductVersion, "My Travels", Application.LocalUserAppDataPath, DATA_FILE))
        ' The name reached the entry only through txtName's TextChanged, so this shows the box
        ' edit was saved.
        Assert.Equal("Paris", NewFriends(oReg).FirstItem.CatName)
    End Sub

    <Fact>
    Public Sub T4_DeleteRemovesTheEntryWithItsPictures()
        RunQuiet(Sub()
                     Dim oReg = NewReg()
                     Dim oFriends = NewFriends(oReg)
                     Dim oCat = oFriends.AddFriend()
                     Dim oKept = oFriends.AddFriend()
                     oKept.AddImage(NewPicture(4), "kept")
                     Dim sFiles = {oCat.AddImage(NewPicture(4), "one").ImageFileName, oCat.AddImage(NewPicture(4), "two").ImageFileName}
                     oFriends.SaveItemChanges()

                     oFriends.DeleteItem(oCat.CatID)
                     ' Deleting an entry removes its picture files from the data folder.
                     Assert.All(sFiles, Sub(f) Assert.False(IO.File.Exists(oReg.DataFilePath & f)))
                     Dim oLoaded = NewFriends(oReg)
                     Assert.Equal(1, oLoaded.FriendsAndPlacesCollection.Count)
                     Dim oData As New cldata
                     oData.Open(oReg.DataFilePath, DATA_FILE)
                     ' Only the kept entry's picture row is left in the Images dataset.
                     Assert.Equal(1, oData.GetDataSet("Images").RowCount)
                     Assert.Equal("kept", oLoaded.GetItem(oKept.CatID).FirstImage.Note)
                 End Sub)
    End Sub

    <Fact>
    Public Sub T5_BrowsingStopsAtBothEnds()
        RunQuiet(Sub()
                     Dim oFriends = NewFriends(NewReg())
                     ' The shipped data file holds no entries, so there is nothing to browse yet.
                     Assert.Null(oFriends.FirstItem)
                     Dim oFirst = oFriends.AddFriend()
                     Dim oLast = oFriends.AddFriend()
                     Assert.Same(oFirst, oFriends.FirstItem)
                     ' PreviousItem on the first entry stays there rather than returning Nothing.
                     Assert.Same(oFirst, oFriends.PreviousItem)
                     Assert.Same(oLast, oFriends.NextItem)
                     Assert.Null(oFriends.NextItem)
                     ' After NextItem ran past the end, the cursor is still on the last entry, so
                     ' one step back gives the first of the two.
                     Assert.Same(oFirst, oFriends.PreviousItem)
                     Assert.Same(oLast, oFriends.LastItem)
                 End Sub)
    End Sub

    <Fact>
    Public Sub T6_PicturesAreSavedWithTheirNotesAndBrowsed()
        RunQuiet(Sub()
                     Dim oReg = NewReg()
                     Dim oFriends = NewFriends(oReg)
                     Dim oCat = oFriends.AddFriend()
                     Dim oImage = oCat.AddImage(NewPicture(4), "The old bridge")
                     oCat.AddImage(NewPicture(8), "Sunset")
                     oCat.AddImage(NewPicture(12), "Harbour")
                     ' A new picture stays flagged until it is saved.
                     Assert.True(oImage.Update)
                     Assert.True(oFriends.ChangesExist)
                     oFriends.SaveItemChanges()
                     Assert.False(oFriends.ChangesExist)
                     ' Notes are stored encrypted, like entry details.
                     Assert.DoesNotContain("Sunset", IO.File.ReadAllText(oReg.DataFilePath & DATA_FILE))

                     Dim oLoaded = NewFriends(oReg).GetItem(oCat.CatID)
                     Assert.Equal("The old bridge", oLoaded.FirstImage.Note)
                     Assert.Equal(oImage.ImageFileName, oLoaded.FirstImage.ImageFileName)
                     ' GetImage(2) reads the second stored file, 8 wide, and moves the cursor onto
                     ' it for the NextImage calls below.
                     Assert.Equal(8, MyTravels.Image.FromFile(oReg.DataFilePath & oLoaded.GetImage(2).ImageFileName).Width)
                     ' From picture 2 the cursor goes to 3, then stops: there are three pictures,
                     ' so 4 is out of range.
                     Assert.Equal("Harbour", oLoaded.NextImage.Note)
                     Assert.Null(oLoaded.NextImage)
                     Assert.Null(oLoaded.GetImage(4))
                 End Sub)
    End Sub

    <Fact>
    Public Sub T7_T8_FullScreenShowsThePictureAndRunsTheSlideShow()
        RunQuiet(Sub()
                     Dim oReg = NewReg()
                     Dim oCat = NewFriends(oReg).AddFriend()
                     oCat.AddImage(NewPicture(4), "First")
                     oCat.AddImage(NewPicture(8), "Second")
                     ' Starts in slide show mode on the second of the two pictures.
                     Dim frm As New frmFullScreen(oReg, oCat, 2, True)
                     frm.Show()
                     ' Under Xvfb no window manager activates the form: the test raises its Activated
                     Dim oActivated = GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                     oActivated.Invoke(frm, {EventArgs.Empty})
                     Assert.Equal("Second", frm.lblNotes.Text)
                     Assert.Equal(8, frm.pic1.Image.Width)

                     ' The slide show goes on from the shown picture and wraps to the first
                     frm.tpicswap.Interval = 10
                     ' The 10 ms interval makes the timer change picture quickly; from the last
                     ' picture the show goes back to the first, 4 wide.
                     WaitWhile(Function() frm.lblNotes.Text = "Second")
                     Assert.Equal("First", frm.lblNotes.Text)
                     Assert.Equal(4, frm.pic1.Image.Width)

                     frm.StopToolStripMenuItem.PerformClick()
                     ' Stopping disables the timer, enables Start and disables the speed menu.
                     Assert.False(frm.tpicswap.Enabled)
                     Assert.True(frm.StartToolStripMenuItem.Enabled)
                     Assert.False(frm.SpeedToolStripMenuItem.Enabled)
                     ' Coming back to the window keeps the show stopped on its picture
                     oActivated.Invoke(frm, {EventArgs.Empty})
                     Assert.False(frm.tpicswap.Enabled)
                     Assert.Equal("First", frm.lblNotes.Text)
                     frm.StartToolStripMenuItem.PerformClick()
                     Assert.True(frm.tpicswap.Enabled)
                     Assert.False(frm.StartToolStripMenuItem.Enabled)
                     Assert.True(frm.StopToolStripMenuItem.Enabled)
                     frm.SpeedFastestToolStripMenuItem.PerformClick()
                     ' Choosing a speed checks that item and unchecks the other.
                     Assert.True(frm.SpeedFastestToolStripMenuItem.Checked)
                     Assert.False(frm.SpeedNormalToolStripMenuItem.Checked)
                     frm.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub T9_WindowSettingsAreKept()
        RunQuiet(Sub()
                     Dim oReg = NewReg()
                     Dim oFriends As New cMyFriends(oReg)
                     oFriends.InitializeAppSettings()
                     ' 712 is the width read before any settings are saved.
                     Assert.Equal(712, oFriends.AppWidth)
                     oFriends.AppLeft = 11
                     oFriends.AppTop = 22
                     oFriends.AppWidth = 640
                     oFriends.AppHeight = 480
                     oFriends.AppMode = FormWindowState.Maximized
                     oFriends.AppView = 3
                     oFriends.AppShowToolBar = False
                     oFriends.SaveAppSettings()

                     Dim oAgain As New cMyFriends(oReg)
                     oAgain.InitializeAppSettings()
                     ' Every value set above is read back by a new cMyFriends from the same data
                     ' file.
                     Assert.Equal({11, 22, 640, 480, FormWindowState.Maximized, 3}, {oAgain.AppLeft, oAgain.AppTop, oAgain.AppWidth, oAgain.AppHeight, oAgain.AppMode, oAgain.AppView})
                     Assert.False(oAgain.AppShowToolBar)
                     ' The status bar setting was not changed, so it keeps its shown state.
                     Assert.True(oAgain.AppShowStatusBar)
                 End Sub)
    End Sub
End Class
