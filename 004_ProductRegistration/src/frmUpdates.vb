Imports System.Diagnostics
Imports System.Security
Imports System.Text.Encoding
Public Class frmUpdates

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sent to the update server in the query string built on load.
    ''' </summary>
    Dim lAppID As Long = 0
    Dim dAppVersion As Double = 0.0
    ''' <summary>
    ''' Holds the form's cursor from before the update check so DocumentCompleted can put it back.
    ''' </summary>
    Dim oCur As System.Windows.Forms.Cursor
    ''' <summary>
    ''' Filled from the server's page and passed to the updater, along with sExeName; the update
    ''' button appears only when both are non-empty.
    ''' </summary>
    Dim sPatchLink As String = ""
    Dim sProductName As String = ""
    Dim sExeName As String = ""
    Public Sub New(ByVal productName As String, ByVal appID As Long, ByVal appVersion As Double)
        InitializeComponent()
        sProductName = productName
        Me.Text = sProductName & " Updates"
        lAppID = appID
        dAppVersion = appVersion
    End Sub


    Private Sub frmUpdates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim updatesUri As Uri = Nothing
        ' Invariant culture keeps a version such as 1.5 as "1.5" rather than "1,5" in the query.
        ' If the URI cannot be built, updatesUri stays Nothing.
        Uri.TryCreate("http://updates.example/products/updates.aspx?appid=" & _
            lAppID & "&appversion=" & dAppVersion.ToString(Globalization.CultureInfo.InvariantCulture), UriKind.Absolute, updatesUri)

        oCur = Me.Cursor
        Me.Cursor = Cursors.AppStarting
        Me.WebBrowser1.DocumentText = "Contacting Update Server ..."
        Me.WebBrowser1.Visible = True
        Me.PanInitial.Visible = False
        ' Swaps containers, so the browser takes the panel's former place and the panel moves
        ' directly onto the form.
        Dim oParent = Me.PanInitial.Parent
        Me.PanInitial.Parent = Me
        Me.WebBrowser1.Parent = oParent
        Me.WebBrowser1.Url = updatesUri
        Me.Height = 300
        Me.Width = 400
        Dim iHeight = My.Computer.Screen.Bounds.Height
        Dim iWidth = My.Computer.Screen.Bounds.Width
        ' Centres the 400 by 300 form, so on a 1920 by 1080 screen Top is 390 and Left is 760.
        Me.Top = (iHeight - 300) / 2
        Me.Left = (iWidth - 400) / 2
        Me.butUpdate.Visible = False
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        Me.Cursor = oCur
        ' The page marks an available update with an element whose default value is "TRUE" in any
        ' letter case; concatenating with "" turns a missing value into an empty string.
        Dim eAvail = Me.WebBrowser1.Document.GetElementById("bhUpdate")
        If Not eAvail Is Nothing Then
            Dim domAvail = eAvail.DomElement
            Dim sAvail As String = domAvail.defaultvalue & ""
            Select Case sAvail.ToUpper
                Case "TRUE"
                    Dim eLink = Me.WebBrowser1.Document.GetElementById("bhLink")
                    Dim domLink = eLink.DomElement
                    sPatchLink = domLink.defaultvalue & ""
                    Dim eFile = Me.WebBrowser1.Document.GetElementById("bhFile")
                    Dim domFile = eFile.DomElement
                    sExeName = domFile.defaultvalue & ""
                    If sPatchLink.Length > 0 And sExeName.Length > 0 Then
                        Me.butUpdate.Visible = True
                    End If
            End Select
        End If
        
    End Sub

    Private Sub butUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUpdate.Click
        Try
            Using pr As Process = New Process
                pr.StartInfo.FileName = "tbProdUp.exe"
                ' Quotes are stripped from each value so it can be safely wrapped in quotes, for
                ' example /f="app.exe".
                pr.StartInfo.Arguments = "/f=""" & Replace(sExeName, """", "") & """ /l=""" & Replace(sPatchLink, """", "") & """ /n=""" & Replace(sProductName, """", "") & """"
                pr.StartInfo.CreateNoWindow = True
                pr.Start()
            End Using
        Catch ex As Exception
            ' Any failure to launch the updater is reported to the user instead of propagating.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Auto Update")
        End Try
    End Sub
End Class
