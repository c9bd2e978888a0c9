' Shows catalog images full screen, starting from a given image, and can cycle through them as a
' slide show driven by a timer. The constructor keeps the object that supplies the data folder
' path, the catalog, the starting image and the slide-show flag. The first activation loads that
' image and sets up the menus. Each timer tick counts toward iSpeed, and then the display advances
' to the next image, wrapping to the first. Start and Stop switch the timer and the menu states,
' and each speed item sets the tick threshold and leaves only itself checked.
Imports Product_Registration

Public Class frmFullScreen
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
#Region "Private Members..."
    Private oReg As clReg
    Private oCat As cCat
    ''' <summary>
    ''' Used only on first activation through GetImage; every later picture comes from the catalog's
    ''' NextImage and FirstImage.
    ''' </summary>
    Private lCurrentImage As Long = 0
    Private bSlideShow As Boolean
    ''' <summary>
    ''' Counts timer ticks since the last swap; a swap happens once it exceeds iSpeed, so with the
    ''' default of 15 the 16th tick swaps.
    ''' </summary>
    Private iCounter As Integer = 0
    ''' <summary>
    ''' Tick threshold, so larger values mean a slower show; the speed menu sets 25, 20, 15, 10 or
    ''' 5.
    ''' </summary>
    Private iSpeed As Integer = 15
    Private bActivated As Boolean = False
#End Region
#Region "Initialization"
    Public Sub New(ByRef utilities As clReg, ByRef cat As cCat, ByVal currentImage As Long, Optional ByVal slideShow As Boolean = False)

        oReg = utilities
        oCat = cat
        lCurrentImage = currentImage
        bSlideShow = slideShow

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

    ''' <summary>
    ''' Runs on the first activation only, so Stop, the speed and the picture shown stay as they
    ''' are when the form regains focus.
    ''' </summary>
    Private Sub frmFullScreen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If bActivated Then Exit Sub
        bActivated = True
        SpeedNormalToolStripMenuItem.Checked = True
        SpeedSlowToolStripMenuItem.Checked = False
        SpeedSlowestToolStripMenuItem.Checked = False
        SpeedFastToolStripMenuItem.Checked = False
        SpeedFastestToolStripMenuItem.Checked = False

        ' Speed, Stop and the timer are enabled only in slide-show mode, and Start is always the
        ' opposite of Stop.
        SpeedToolStripMenuItem.Enabled = bSlideShow
        tpicswap.Enabled = bSlideShow
        StopToolStripMenuItem.Enabled = tpicswap.Enabled
        StartToolStripMenuItem.Enabled = Not StopToolStripMenuItem.Enabled
        Dim oImage As cImage = oCat.GetImage(lCurrentImage)
        pic1.Image = Image.FromFile(oReg.DataFilePath & oImage.ImageFileName)
        ' Making pic1 the label's parent lets its transparent background show the picture rather
        ' than the form behind it.
        lblNotes.Parent = pic1
        lblNotes.BackColor = Color.Transparent
        lblNotes.Text = oImage.Note

    End Sub

    Private Sub tpicswap_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpicswap.Tick
        iCounter = iCounter + 1
        If iCounter > iSpeed Then
            Dim oImage As cImage = oCat.NextImage

            ' NextImage returning Nothing marks the end of the catalog, so the show wraps back to
            ' the first image.
            If oImage Is Nothing Then oImage = oCat.FirstImage
            iCounter = 0

            ' The old image is disposed only after pic1 holds the new one, so the box never paints
            ' a disposed image and the file opened by FromFile is released.
            Dim oShown As System.Drawing.Image = pic1.Image
            pic1.Image = Image.FromFile(oReg.DataFilePath & oImage.ImageFileName)
            If oShown IsNot Nothing Then oShown.Dispose()
            lblNotes.Text = oImage.Note
        End If

    End Sub

    Private Sub StartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartToolStripMenuItem.Click
        ' With the default iSpeed of 15, the second tick brings the counter to 16 and swaps almost
        ' at once; at speed 5 the very first tick swaps.
        iCounter = 14
        tpicswap.Enabled = True
        StopToolStripMenuItem.Enabled = tpicswap.Enabled
        StartToolStripMenuItem.Enabled = Not StopToolStripMenuItem.Enabled
        SpeedToolStripMenuItem.Enabled = tpicswap.Enabled
    End Sub

    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        ' iCounter is kept, so a later Start resets it to 14 anyway.
        tpicswap.Enabled = False
        StopToolStripMenuItem.Enabled = tpicswap.Enabled
        StartToolStripMenuItem.Enabled = Not StopToolStripMenuItem.Enabled
        SpeedToolStripMenuItem.Enabled = tpicswap.Enabled
    End Sub

    Private Sub SpeedSlowestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedSlowestToolStripMenuItem.Click
        ' The counter is not reset, so if it already exceeds the new threshold, the next tick
        ' swaps at once.
        iSpeed = 25
        SpeedNormalToolStripMenuItem.Checked = False
        SpeedSlowToolStripMenuItem.Checked = False
        SpeedSlowestToolStripMenuItem.Checked = True
        SpeedFastToolStripMenuItem.Checked = False
        SpeedFastestToolStripMenuItem.Checked = False

    End Sub
    Private Sub SpeedSlowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedSlowToolStripMenuItem.Click
        iSpeed = 20
        SpeedNormalToolStripMenuItem.Checked = False
        SpeedSlowToolStripMenuItem.Checked = True
        SpeedSlowestToolStripMenuItem.Checked = False
        SpeedFastToolStripMenuItem.Checked = False
        SpeedFastestToolStripMenuItem.Checked = False

    End Sub

    Private Sub SpeedNormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedNormalToolStripMenuItem.Click
        iSpeed = 15
        SpeedNormalToolStripMenuItem.Checked = True
        SpeedSlowToolStripMenuItem.Checked = False
        SpeedSlowestToolStripMenuItem.Checked = False
        SpeedFastToolStripMenuItem.Checked = False
        SpeedFastestToolStripMenuItem.Checked = False
    End Sub

    Private Sub SpeedFastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedFastToolStripMenuItem.Click
        iSpeed = 10
        SpeedNormalToolStripMenuItem.Checked = False
        SpeedSlowToolStripMenuItem.Checked = False
        SpeedSlowestToolStripMenuItem.Checked = False
        SpeedFastToolStripMenuItem.Checked = True
        SpeedFastestToolStripMenuItem.Checked = False
    End Sub

    Private Sub SpeedFastestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedFastestToolStripMenuItem.Click
        iSpeed = 5
        SpeedNormalToolStripMenuItem.Checked = False
        SpeedSlowToolStripMenuItem.Checked = False
        SpeedSlowestToolStripMenuItem.Checked = False
        SpeedFastToolStripMenuItem.Checked = False
        SpeedFastestToolStripMenuItem.Checked = True
    End Sub
End Class
