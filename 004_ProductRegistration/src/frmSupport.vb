''' <summary>
''' Shows the vendor support web page for a product, built from the application ID and version given
''' to the constructor. On load it swaps a waiting panel for the browser and sets a busy cursor,
''' saving the old cursor in oCur so that DocumentCompleted can restore it.
''' </summary>
Public Class frmSupport

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private lAppID As Long = 0
    Private dAppVersion As Double = 0
    Public Sub New(ByVal productName As String, ByVal appID As Long, ByVal appVersion As Double)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = productName & " Support"
        lAppID = appID
        dAppVersion = appVersion
    End Sub
    Private Sub frmSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oParent As Object
        Dim iHeight As Integer
        Dim iWidth As Integer

        Dim supportUri As Uri = Nothing
        ' The invariant culture keeps a version such as 1.5 as "1.5" in the query, and an invalid
        ' string leaves supportUri as Nothing.
        Uri.TryCreate("http://support.vendorsite.example/app/support.aspx?appid=" & lAppID & "&appversion=" & dAppVersion.ToString(Globalization.CultureInfo.InvariantCulture), UriKind.Absolute, supportUri)

        oCur = Me.Cursor
        Me.Cursor = Cursors.AppStarting

        WebBrowser1.DocumentText = "Contacting Support Server ..."
        WebBrowser1.Visible = True
        PanInitial.Visible = False

        ' The browser takes the panel's place in the layout.
        oParent = PanInitial.Parent
        PanInitial.Parent = Me
        WebBrowser1.Parent = oParent

        WebBrowser1.Url = supportUri
        lblSizeHelp.Visible = True
        Me.Height = 600
        Me.Width = 620
        iHeight = My.Computer.Screen.Bounds.Height
        iWidth = My.Computer.Screen.Bounds.Width
        ' Centres the form on the screen, so a 1080-pixel-high screen gives Top = (1080 - 600) / 2
        ' = 240.
        Me.Top = (iHeight - 600) / 2
        Me.Left = (iWidth - 620) / 2
    End Sub

    Private oCur As Cursor
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Me.Cursor = oCur
    End Sub
End Class
