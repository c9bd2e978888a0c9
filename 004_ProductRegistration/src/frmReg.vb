Imports System.Windows.Forms

Public Class frmReg
    '
    '  Product_Registration - frmReg
    '
    '  Registration Wizard Form
    '
    Public sRegName As String = ""
    Public sRegKey As String = ""
    Private sPromoCode As String = ""
    Private sEmailAddress As String = ""
    Private lAppID As Long = 0
    Private dAppVersion As Double = 0
    Private oCur As Cursor

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '
        '  OK_Button_Click
        '  Next or OK Command Clicked
        '  if the Next Command has been Clicked then the Inital Panel is Visible - hide it and Set up the Web Browser
        '  if the OK Command has been Clicked, then close and Return the Dialog Box
        '
        If PanInitial.Visible Then
            WebBrowser1.DocumentText = "Connecting to Registration Site ..."
            'Check to make sure the Reg Name Field has been Filled in
            If txtboxRegName.Text.Trim.Length > 0 Then
                sRegName = txtboxRegName.Text.Trim
            Else
                MsgBox("Please Enter a Valid Name for the Software to be Registered to ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                txtboxRegName.Focus()
                Exit Sub
            End If
            'Check to make sure the PromoCode Field has been Filled in
            '  PromoCode is NOT Required at this time - so simply note if given or not
            If txtboxPromoCode.Text.Trim.Length > 0 Then
                sPromoCode = txtboxPromoCode.Text.Trim
            End If
            'Check to make sure the Email Address has been Filled in and matches the Verify Box
            If txtboxEmail.Text.Trim.Length > 0 Then
                sEmailAddress = txtboxEmail.Text.Trim
                'validate the email address (check for exactly one @ symbol)
                Dim sEmailParts() As String = sEmailAddress.Split("@")
                If sEmailParts.GetLength(0) <> 2 Then
                    MsgBox("Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                    txtboxEmail.Text = ""
                    txtboxEmailVerify.Text = ""
                    txtboxEmail.Focus()
                    Exit Sub
                End If
                'validate the email address (check for at least two domains, for example, test.com )
                Dim sDomainParts() As String = sEmailParts(1).Split(".")
                ' The domain needs a period: "b.com" gives 2 parts, "localhost" gives 1.
                If sDomainParts.GetLength(0) <= 1 Then
                    MsgBox("Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                    txtboxEmail.Text = ""
                    txtboxEmailVerify.Text = ""
                    txtboxEmail.Focus()
                    Exit Sub
                End If
                'validate the email address (check to ensure it does not end with a period .)
                If sEmailAddress.EndsWith(".") Then
                    MsgBox("Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                    txtboxEmail.Text = ""
                    txtboxEmailVerify.Text = ""
                    txtboxEmail.Focus()
                    Exit Sub
                End If
                If txtboxEmailVerify.Text.Trim.Length > 0 Then
                    'validate the email address (compare email with verify)
                    If sEmailAddress <> txtboxEmailVerify.Text.Trim Then
                        MsgBox("Email Addresses do not match, Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                        txtboxEmail.Text = ""
                        txtboxEmailVerify.Text = ""
                        txtboxEmail.Focus()
                        Exit Sub
                    End If
                Else
                    ' Unlike the other email errors, an empty verify box leaves both fields as
                    ' entered.
                    MsgBox("Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                    txtboxEmail.Focus()
                    Exit Sub
                End If
            Else
                MsgBox("Please Enter a Valid Email Address ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Software Registration")
                txtboxEmail.Focus()
                Exit Sub
            End If
            Dim regUri As System.Uri = Nothing
            ' Text fields are escaped; appid and appversion are converted with VB string rules, so
            ' a version like 1.5 follows the current culture. An empty promo code sends an empty
            ' promocode value.
            System.Uri.TryCreate("https://registration.example/products/reg.aspx?appid=" & lAppID & "&appversion=" & dAppVersion & "&emailaddress=" & System.Uri.EscapeDataString(sEmailAddress) & "&regto=" & System.Uri.EscapeDataString(sRegName) & "&regstep=1&promocode=" & System.Uri.EscapeDataString(sPromoCode), UriKind.Absolute, regUri)
            ' The cursor is saved here so DocumentCompleted can restore it.
            oCur = Me.Cursor
            Me.Cursor = Cursors.AppStarting
            WebBrowser1.DocumentText = "Contacting Registration Server ..."
            WebBrowser1.Visible = True
            PanInitial.Visible = False
            ' WebBrowser1 is a child of PanInitial, so hiding PanInitial would also hide it; the
            ' browser is moved into PanInitial's former table cell and PanInitial is parked on the
            ' form.
            Dim oParent As Object = PanInitial.Parent
            PanInitial.Parent = Me
            WebBrowser1.Parent = oParent
            WebBrowser1.Url = regUri
            lblSizeHelp.Visible = True
            Me.Height = 600
            Me.Width = 800
            Dim iHeight, iWidth As Integer
            iHeight = My.Computer.Screen.Bounds.Height
            iWidth = My.Computer.Screen.Bounds.Width
            ' The dialog is centred on the primary screen: 1920x1080 gives Top 240, Left 560.
            Me.Top = (iHeight - 600) / 2
            Me.Left = (iWidth - 800) / 2
            ' OK stays hidden until the page supplies a key; its text changes for the second
            ' phase.
            OK_Button.Visible = False
            OK_Button.Text = "OK"
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(productName As String, appID As Long, appVersion As Double)
        '
        ' Standard Constructor Process
        '
        InitializeComponent()
        '
        ' Let the user know what is being registered
        '
        Me.Text = productName & " Registration Wizard"
        lAppID = appID
        dAppVersion = appVersion
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        '
        ' WebBrowser1_DocumentCompleted
        '
        ' read the Reg Key that was assigned to the user by looking for
        ' the element named bhRegKey in the returned html webpage and taking
        ' its defaultvalue, as it should have the registration key
        '
        Me.Cursor = oCur
        ' This event also fires for the DocumentText placeholder pages, which are not https; they
        ' are skipped so only the registration page is searched.
        If e.Url Is Nothing OrElse e.Url.Scheme <> System.Uri.UriSchemeHttps Then
            Exit Sub
        End If
        Dim o As HtmlElement = WebBrowser1.Document.GetElementById("bhRegKey")
        If o IsNot Nothing Then
            Dim oDom As Object = o.DomElement
            ' defaultvalue is read late-bound on the DOM object (needs Option Strict Off), taking
            ' the value the page set rather than any edit in the field.
            sRegKey = oDom.defaultvalue
            ' Once the key is found only OK remains, and because PanInitial is now hidden, OK
            ' closes with DialogResult.OK.
            OK_Button.Visible = True
            Cancel_Button.Visible = False
        End If
    End Sub

End Class
