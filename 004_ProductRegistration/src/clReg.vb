Imports Encription_Module

''' <summary>
''' Class that handels most Product Registration Tasks for my Product
''' </summary>
Public Class clReg
    ''' <summary>
    ''' True only when this instance's constructor found an unregistered product still inside its
    ''' trial, or after the registration form was accepted. A product found registered at
    ''' construction leaves this False.
    ''' </summary>
    Dim bIsValidTrial As Boolean = False
    Dim bIsRegistered As Boolean = False
    Dim lProductID As Long = 0
    Dim lMajorProductVersion As Long = 0
    Dim dAppVersion As Double = 0
    Dim sProductName As String = ""
    Dim sRegSite As String = "www.melravan.com"
    Dim sRegName As String = ""
    Dim sRegKey As String = ""
    Dim bTipOfDay As Boolean = True
    ''' <summary>
    ''' The install date defaults to today with the time of day dropped, because it is converted
    ''' back from the short date string. The constructor keeps this value whenever the data file
    ''' lacks a readable install date.
    ''' </summary>
    Dim dtInstallDate As Date = Now.ToShortDateString
    Dim dTrialLengthInDays As Double = 0
    ''' <summary>
    ''' Days remaining in the trial, computed only for an unregistered product. A registered one
    ''' leaves it at 0.
    ''' </summary>
    Dim iDaysLeft As Integer = 0
    Dim readKeyValue As Object
    Dim sDataFilePath As String = ""
    Dim sDataFile As String = ""
    ''' <summary>
    ''' Set when the constructor or showRegistrationForm catches an exception, so the caller can
    ''' tell that the message box it saw was fatal.
    ''' </summary>
    Dim bMajorFailure As Boolean = False

    ''' <summary>
    ''' Main subroutine that opens Product Reg Data file and Validates license information
    ''' </summary>
    Public Sub New(ByVal productID As Long, ByVal productVersion As String, ByVal productName As String, ByVal dataFilePath As String, ByVal dataFile As String, Optional ByVal trialLengthInDays As Double = 30)
        Try
            Dim ss() As String
            ss = Split(productVersion, ".")
            dAppVersion = Double.Parse(ss(0) & "." & ss(1), Globalization.CultureInfo.InvariantCulture)
            ' The major version feeds the encryption password, so stored values stay readable
            ' across minor releases but not across major ones.
            lMajorProductVersion = ss(0)
            sProductName = productName
            dTrialLengthInDays = trialLengthInDays
            lProductID = productID
            sDataFilePath = dataFilePath

            ' The path and file name are later joined by plain concatenation, so the separator
            ' must already be on the path.
            If Not sDataFilePath.EndsWith("\") Then
                sDataFilePath = sDataFilePath & "\"
            End If
            sDataFile = dataFile

            ' DATA STORAGE CODE
            Dim objData As New DataStorageModule.cldata
            ' Field data
            Dim objDSReg As DataStorageModule.clDataSet
            Dim sVal As String
            ' Open Data File
            If objData.Open(sDataFilePath, sDataFile) Then
                ' Open Reg DataSet
                objDSReg = objData.GetDataSet("Reg")
                ' Dataset not found. Create and populate
                If objDSReg Is Nothing Then
                    ' A missing Reg dataset is created with one row: the encrypted default install
                    ' date, empty name and key, and "True" for tips. The reads below then find
                    ' consistent values.
                    Dim sFields() As String = {"InstallDate", "Name", "Key", "TipOfDay"}
                    objDSReg = objData.CreateDataSet("Reg", sFields)
                    ' Create failed, data file is bad or no access to data file
                    If objDSReg Is Nothing Then
                        Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                    Else
                        objDSReg.AddRow()
                        objDSReg.setField("InstallDate", encriptThis(CDate(dtInstallDate)))
                        objDSReg.setField("Name", "")
                        objDSReg.setField("Key", "")
                        objDSReg.setField("TipOfDay", bTipOfDay.ToString)
                    End If
                End If

                ' decriptThis returns Nothing for a missing field and shows an error on a failed
                ' decryption. Any value that does not come back as a date is overwritten with the
                ' default date, which restarts the trial from today.
                sVal = decriptThis(objDSReg.getField("InstallDate"))
                If sVal IsNot Nothing Then
                    If IsDate(sVal) Then
                        dtInstallDate = CDate(sVal)
                    Else
                        objDSReg.setField("InstallDate", encriptThis(CDate(dtInstallDate)))
                    End If
                Else
                    objDSReg.setField("InstallDate", encriptThis(CDate(dtInstallDate)))
                End If

                ' Name and key stay empty when missing. An empty stored value decrypts to an empty
                ' string.
                sVal = decriptThis(objDSReg.getField("Name"))
                If sVal IsNot Nothing Then
                    sRegName = sVal
                End If

                sVal = decriptThis(objDSReg.getField("Key"))
                If sVal IsNot Nothing Then
                    sRegKey = sVal
                End If

                ' TipOfDay is stored as plain text. Only the exact text "False" turns tips off;
                ' any other value leaves them on.
                sVal = objDSReg.getField("TipOfDay")
                If sVal IsNot Nothing Then
                    If sVal = "False" Then
                        bTipOfDay = False
                    End If
                Else
                    objDSReg.setField("TipOfDay", bTipOfDay.ToString)
                End If

                ' When Open fails, this block is skipped and every field keeps its default. The
                ' product is then treated as unregistered, with a trial starting today.
                objData.Close()
            End If

            bIsRegistered = checkIfRegistered()
            If Not bIsRegistered Then
                ' DateDiff counts the whole days from now to the end of the trial, and the +1
                ' makes the final day report 1 instead of 0. For example, 9 whole days before the
                ' end gives 10. Once the end has passed, the result is 0 or less.
                iDaysLeft = CInt(DateDiff(DateInterval.Day, Now, dtInstallDate.AddDays(dTrialLengthInDays)) + 1)
                If iDaysLeft < 1 Then
                    ' An expired trial goes straight to the registration form. Accepting it sets
                    ' the registered and trial flags; declining it shows how long ago the trial
                    ' ended.
                    showRegistrationForm()
                Else
                    bIsValidTrial = True
                End If
            End If
        Catch ex As Exception
            handleError(ex)
            bMajorFailure = True
        End Try
    End Sub

    Public Property TipOfDay() As Boolean
        Get
            Return bTipOfDay
        End Get
        Set(ByVal showTip As Boolean)
            ' The new setting is written to the data file at once. If the file cannot be opened,
            ' only the in-memory value changes.
            bTipOfDay = showTip
            Dim objData As New DataStorageModule.cldata
            ' Field data
            Dim objDSReg As DataStorageModule.clDataSet
            If objData.Open(sDataFilePath, sDataFile) Then
                ' Open Reg DataSet
                objDSReg = objData.GetDataSet("Reg")
                objDSReg.setField("TipOfDay", bTipOfDay.ToString)
                objData.Close()
            End If
        End Set
    End Property
    Public ReadOnly Property OS() As String
        Get
            Return getOSName()
        End Get
    End Property
    Public ReadOnly Property MajorFailure() As Boolean
        Get
            Return bMajorFailure
        End Get
    End Property
    Public ReadOnly Property ProductName() As String
        Get
            Return sProductName
        End Get
    End Property
    Public ReadOnly Property DataFile() As String
        Get
            Return sDataFile
        End Get
    End Property
    Public ReadOnly Property DataFilePath() As String
        Get
            Return sDataFilePath
        End Get
    End Property
    Public ReadOnly Property AppVersion() As Double
        Get
            Return dAppVersion
        End Get
    End Property
    Public ReadOnly Property TrialDaysLeft() As String
        Get
            ' The integer is converted to text on return. It reads "0" for a registered product,
            ' because the count is never computed in that case.
            Return iDaysLeft
        End Get
    End Property
    Public ReadOnly Property InstallDate() As String
        Get
            Return dtInstallDate.ToString
        End Get
    End Property
    Public ReadOnly Property RegName() As String
        Get
            Return sRegName
        End Get
    End Property
    Public ReadOnly Property IsValidTrial() As Boolean
        Get
            Return bIsValidTrial
        End Get
    End Property
    Public ReadOnly Property IsRegistered() As Boolean
        Get
            Return bIsRegistered
        End Get
    End Property
    Public Sub ShowTipOfDay(Optional ByVal force As Boolean = False)
        Try
            ' Passing force shows a tip even when the user has switched tips off.
            If bTipOfDay Or force Then
                Dim objData As New DataStorageModule.cldata
                ' Field data
                Dim objDSTips As DataStorageModule.clDataSet
                Dim objDSReg As DataStorageModule.clDataSet
                If objData.Open(sDataFilePath, sDataFile) Then
                    ' Open Tip DataSet
                    objDSTips = objData.GetDataSet("Tips")
                    If objDSTips IsNot Nothing Then
                        ' RandomNumber includes its upper bound, so any row from 1 to RowCount can
                        ' be picked.
                        If objDSTips.SetRow(RandomNumber(1, objDSTips.RowCount)) Then
                            Dim sTip As String = objDSTips.getField("Tip")
                            If sTip IsNot Nothing Then
                                Dim frmTip As New frmTipOfDay
                                frmTip.lblTip.Text = sTip
                                frmTip.cbShowTip.Checked = bTipOfDay
                                frmTip.ShowDialog()
                                ' After the dialog closes, the checkbox state is saved back to the
                                ' Reg dataset. Unticking it therefore disables tips for later
                                ' sessions.
                                objDSReg = objData.GetDataSet("Reg")
                                If frmTip.cbShowTip.Checked = True Then
                                    bTipOfDay = True
                                Else
                                    bTipOfDay = False
                                End If
                                objDSReg.setField("TipOfDay", bTipOfDay.ToString)
                                frmTip = Nothing
                            End If
                        End If
                    End If
                    objData.Close()
                End If
            End If
        Catch ex As Exception
            handleError(ex)
        End Try
    End Sub
    Public Function checkForUpdatedDataFile(ByVal version As Double) As Boolean
        Try
            Dim tFile As String = sDataFilePath & sDataFile
            Dim tVersion As String = dAppVersion.ToString(Globalization.CultureInfo.InvariantCulture)
            Dim tFileVersion As String
            Dim vj As Integer = 0
            Dim vd As Integer = 0

            If Not tVersion.Contains(".") Then tVersion &= ".0.0.0" Else tVersion &= ".0.0"

            If version.ToString(Globalization.CultureInfo.InvariantCulture).Contains(".") Then
                Dim str() As String
                str = Split(version.ToString(Globalization.CultureInfo.InvariantCulture), ".")
                vd = str(0)
                vj = str(1)
            Else
                vd = version
            End If
            ' The search starts one minor step below the version passed. An x.0 version drops to
            ' (x-1).9; for example, 2.0 becomes 1.9 and 2.5 becomes 2.4. For each lower major
            ' version, only minor versions 9 down to 0 are tried.
            If vj = 0 Then
                vj = 9
                vd -= 1
            Else
                vj -= 1
            End If

            ' Below 1.0 the search ends here too, where it passes 0.0
            If vd <= 0 And vj = 9 Then
                ' The fallback copies the data file that sits beside the executable into the data
                ' path. It returns True only if that file exists.
                Dim tf As String = My.Application.Info.DirectoryPath
                If tf.EndsWith("\") Then
                    tf &= sDataFile
                Else
                    tf &= "\" & sDataFile
                End If
                If IO.File.Exists(tf) Then
                    IO.File.Copy(tf, tFile)
                    Return True
                Else
                    Return False
                End If
            End If

            tFileVersion = tFile.Replace(tVersion, vd.ToString & "." & vj.ToString & ".0.0")
            If IO.File.Exists(tFileVersion) Then
                IO.File.Copy(tFileVersion, tFile)
                Return True
            End If

            ' Each recursion lowers the version by one more step until a file is copied or the
            ' fallback is reached. If the recursion returns False, execution falls off the end,
            ' and the function returns False by default.
            If checkForUpdatedDataFile(Double.Parse(vd.ToString & "." & vj.ToString, Globalization.CultureInfo.InvariantCulture)) Then Return True
        Catch ex As Exception
            handleError(ex)
            Return False
        End Try
    End Function
    Public Function showUpdateForm() As System.Windows.Forms.DialogResult
        Dim frmUpdate As New frmUpdates(sProductName, lProductID, dAppVersion)
        frmUpdate.ShowDialog()
        ' The form's DialogResult is read before the reference is dropped, so the caller receives
        ' the user's choice.
        Dim dResult As System.Windows.Forms.DialogResult = frmUpdate.DialogResult
        frmUpdate = Nothing
        Return dResult
    End Function
    Public Sub showSupportForm()
        Dim frmSupport As New frmSupport(sProductName, lProductID, dAppVersion)
        frmSupport.ShowDialog()
        frmSupport = Nothing
    End Sub
    Public Sub showRegistrationForm()
        Try
            Dim frmReg As New frmReg(sProductName, lProductID, dAppVersion)
            frmReg.ShowDialog()
            If frmReg.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The name and key are copied into memory before the storage attempt. A failed
                ' write below raises an exception, which marks a major failure instead of
                ' registering.
                sRegName = frmReg.sRegName
                sRegKey = frmReg.sRegKey
                ' FIELDS
                Dim objData As New DataStorageModule.cldata
                ' Field data
                Dim objDSReg As DataStorageModule.clDataSet
                If objData.Open(sDataFilePath, sDataFile) Then
                    ' Open Reg DataSet
                    objDSReg = objData.GetDataSet("Reg")
                    If Not objDSReg.setField("Name", encriptThis(sRegName)) Then
                        Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                    End If
                    If Not objDSReg.setField("Key", encriptThis(sRegKey)) Then
                        Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                    End If
                    objData.Close()
                Else
                    Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                End If
                ' The product counts as registered for this session. The next construction
                ' re-validates the stored key through checkIfRegistered.
                bIsRegistered = True
                bIsValidTrial = True
            Else
                ' A negative count is shown as a positive number of days ago. A count of exactly 0
                ' falls to the "days left" message.
                If iDaysLeft < 0 Then
                    MsgBox("Software Registration for this Product is Require." & vbCrLf & _
                           "Your Trial Period ended " & CStr(iDaysLeft * -1) & " Days Ago.", MsgBoxStyle.Information, "Software Registration Notice")
                Else
                    MsgBox("Software Registration for this Product is Require." & vbCrLf & _
                           "You have " & CStr(iDaysLeft) & " Days left before the Trial Period Ends.", MsgBoxStyle.Information, "Software Registration Notice")
                End If
            End If
        Catch ex As Exception
            handleError(ex)
            bMajorFailure = True
        End Try
    End Sub
    ' Error handeling routine called by all other routine to give a standard way of handeling errors
    Public Sub handleError(ByRef ex As Exception)
        MsgBox(sProductName & " has generated the following Error ..." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, sProductName & "Error")
    End Sub
    ' Check that the stored key matches the registered name
    Private Function checkIfRegistered() As Boolean
        Try
            ' Registration requires that encrypting the name reproduces the stored key exactly.
            ' The length test is needed because encriptThis turns an empty name into an empty
            ' string, which would otherwise match an empty key.
            If sRegKey = encriptThis(sRegName) And sRegName.Length > 0 Then
                checkIfRegistered = True
            Else
                checkIfRegistered = False
            End If
        Catch ex As Exception
            handleError(ex)
            checkIfRegistered = False
        End Try
    End Function
    ' Code encription module
    Public Function encriptThis(ByVal inString As String) As String
        Try
            If inString.Length > 0 Then
                ' Instanciate the class.   
                Dim eEncryptedData As Encryption.Data
                Dim eDecryptedData As Encryption.Data
                Dim sPassword As String
                Dim sProviderEng As New Encryption.Symmetric(Encryption.Symmetric.Provider.RinjndaelManaged, True)

                ' The password is the product name with spaces replaced by '#', then the product
                ' ID and the major version. For example, "My App", ID 12 and major version 2 give
                ' "My#App-12-2". Padding it on the left with dashes to 50 characters and keeping
                ' the last 32 always yields 32 characters: here, 21 dashes followed by
                ' "My#App-12-2".
                sPassword = (sProductName.Replace(" ", "#") & "-" & CStr(lProductID) & "-" & CStr(lMajorProductVersion))
                sPassword = sPassword.PadLeft(50, "-")
                sPassword = sPassword.Substring(sPassword.Length - 32)

                ' Encrypt a string to an Encrypted object.
                Dim ePassword As New Encryption.Data(sPassword)
                eDecryptedData = New Encryption.Data(inString)

                eEncryptedData = sProviderEng.Encrypt(eDecryptedData, ePassword)

                Return eEncryptedData.ToBase64()
            Else
                ' An empty input stays empty, so empty names and keys are stored as empty strings.
                ' A Nothing input throws on Length, shows an error and returns Nothing.
                Return ""
            End If
        Catch ex As Exception
            handleError(ex)
            ' On failure, the input comes back unchanged after the error message, and callers
            ' store or compare it as if it were encrypted.
            Return inString
        End Try
    End Function
    ' Code decription module
    Public Function decriptThis(ByVal inString As String) As String
        Try
            If inString IsNot Nothing Then
                If inString.Length > 0 Then
                    ' Instanciate the class.   
                    Dim eEncryptedData As Encryption.Data
                    Dim eDecryptedData As Encryption.Data
                    Dim sPassword As String
                    Dim sProviderEng As New Encryption.Symmetric(Encryption.Symmetric.Provider.RinjndaelManaged, True)

                    sPassword = (sProductName.Replace(" ", "#") & "-" & CStr(lProductID) & "-" & CStr(lMajorProductVersion))
                    sPassword = sPassword.PadLeft(50, "-")
                    sPassword = sPassword.Substring(sPassword.Length - 32)

                    ' Decrypt an Encrypted object back to a string.
                    Dim ePassword As New Encryption.Data(sPassword)
                    ' Stored values are Base64 text produced by encriptThis, so they are decoded
                    ' to bytes before decryption with the same password.
                    eEncryptedData = New Encryption.Data(Convert.FromBase64String(inString))
                    eDecryptedData = sProviderEng.Decrypt(eEncryptedData, ePassword)

                    Return eDecryptedData.ToString
                Else
                    Return ""
                End If
            Else
                ' Nothing is passed through so that the constructor can tell a missing field from
                ' an empty one.
                Return Nothing
            End If
        Catch ex As Exception
            handleError(ex)
            ' On failure, the undecrypted input is returned after the error message. The
            ' constructor then treats it as the plain value.
            Return inString
        End Try
    End Function
    Private Function getOSName() As String
        Try
            Dim OSInfo As System.OperatingSystem = System.Environment.OSVersion
            Dim fOS As String = ""

            ' Find the name of the OS       
            Select Case OSInfo.Platform

                Case PlatformID.Win32Windows
                    ' On the Win32Windows platform, the minor version selects the name, and build
                    ' 2222 of minor version 10 gets the Second Edition label.
                    Select Case OSInfo.Version.Minor
                        Case 0
                            fOS = "Windows 95"

                        Case 10
                            If OSInfo.Version.Build = 2222 Then
                                fOS = "Windows 98 Second Edition"
                            Else
                                fOS = "Windows 98"
                            End If

                        Case 90
                            fOS = "Windows Me"

                        Case Else
                            fOS = OSInfo.VersionString

                    End Select

                Case PlatformID.Win32NT
                    Select Case OSInfo.Version.Major
                        Case 3
                            fOS = "Windows NT 3.51"

                        Case 4
                            fOS = "Windows NT 4.0"

                        Case 5

                            ' A major version of 5 with a minor version other than 0, 1 or 2
                            ' matches no case and leaves the name empty.
                            Select Case OSInfo.Version.Minor

                                Case 0
                                    fOS = "Windows 2000"

                                Case 1
                                    fOS = "Windows XP"

                                Case 2
                                    fOS = "Windows Server 2003"

                            End Select

                        Case 6
                            ' Under major version 6, minor version 1 maps to Windows 7 and minor
                            ' version 0 to Vista. Higher minor versions fall back to the raw
                            ' version string.
                            If OSInfo.Version.Minor = 1 Then
                                fOS = "Windows 7"
                            ElseIf OSInfo.Version.Minor = 0 Then
                                fOS = "Windows Vista"
                            Else
                                fOS = OSInfo.VersionString
                            End If

                        Case 7
                            fOS = "Windows 7"

                        Case Else
                            fOS = OSInfo.VersionString

                    End Select

                Case Else
                    fOS = OSInfo.VersionString

            End Select
            Return fOS
        Catch ex As Exception
            handleError(ex)
            Return ""
        End Try
    End Function
    ' Routine to generate random numbers between passed high and low limits
    Public Function RandomNumber(ByVal low As Integer, ByVal high As Integer) As Integer
        ' The Static generator is created once per instance and reused, so calls made in quick
        ' succession do not reseed it with the same value.
        Static pRand As New Random

        ' Random.Next excludes its upper bound, hence the +1. For example, RandomNumber(1, 5)
        ' calls Next(1, 6) and returns 1 through 5. A high of Integer.MaxValue would overflow.
        Return pRand.Next(low, high + 1)
    End Function

End Class 'clReg
