Imports Xunit
Imports DataStorageModule

''' <summary>
''' Each test works in its own temporary folder built by NewDataFolder and runs any code that may
''' open a window inside Dialogs.Run, so assertions can check the recorded Seen texts and the data
''' file left on disk.
''' </summary>
Public Class RegTests
    ''' <summary>
    ''' One file name is shared by the helpers, clReg and cldata.Open, so they all read and write
    ''' the same file in a given folder.
    ''' </summary>
    Private Const DATA_FILE As String = "data.xml"

    ''' <summary>A new folder holding a data file with the given tips</summary>
    Friend Shared Function NewDataFolder(ParamArray tips() As String) As String
        ' The GUID in "N" format is 32 hex digits without hyphens, which gives each call a fresh
        ' folder, so no test sees another test's Reg data.
        Dim sFolder = IO.Path.Combine(IO.Path.GetTempPath(), "reg" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(sFolder)
        ' With no tips, the Select yields nothing and String.Concat returns an empty string, so
        ' the file then holds only the Blank Row.
        Dim sTips = String.Concat(tips.Select(Function(t) "<Row><Tip>" & t & "</Tip></Row>"))
        ' A Blank Row always comes first, so NewDataFolder("The only tip") writes two rows, and
        ' the tip test shows that only the second is displayed.
        IO.File.WriteAllText(IO.Path.Combine(sFolder, DATA_FILE), "<Data><Tips><Row><Tip>Blank Row</Tip></Row>" & sTips & "</Tips></Data>")
        Return sFolder
    End Function

    Private Shared Function NewReg(ByVal folder As String, Optional ByVal productName As String = "Test Product") As clReg
        Dim oReg As clReg = Nothing
        ' The constructor runs inside the lambda so that any window it opens is recorded; an empty
        ' Seen means a start that needs no window, such as a fresh trial.
        Assert.Empty(Dialogs.Run(Sub() oReg = New clReg(7, "1.0", productName, folder, DATA_FILE)).Seen)
        Return oReg
    End Function

    ''' <summary>Sets fields of the Reg dataset in the data file</summary>
    Private Shared Sub SetReg(ByVal folder As String, ParamArray fieldsAndValues() As String)
        Dim oData As New cldata
        Assert.True(oData.Open(folder, DATA_FILE))
        Dim ods = oData.GetDataSet("Reg")
        ' Arguments are read in name and value pairs, so an odd count throws
        ' IndexOutOfRangeException at n + 1 on the last name.
        For n = 0 To fieldsAndValues.Length - 1 Step 2
            Assert.True(ods.setField(fieldsAndValues(n), fieldsAndValues(n + 1)))
        Next
        Assert.True(oData.Close())
    End Sub

    <Fact>
    Public Sub R7_EncryptedTextComesBackOnlyForItsOwnProduct()
        Dim sFolder = NewDataFolder()
        Dim oReg = NewReg(sFolder)
        Dim sEncrypted = oReg.encriptThis("Ann Smith")
        Assert.NotEqual("Ann Smith", sEncrypted)
        ' Encrypting the same text twice must give the same result, since stored fields are
        ' compared and decrypted later.
        Assert.Equal(sEncrypted, oReg.encriptThis("Ann Smith"))
        Assert.Equal("Ann Smith", oReg.decriptThis(sEncrypted))

        Dim oOther = NewReg(NewDataFolder(), "Other Product")
        Dim sRead As String = Nothing
        ' The other reg has a different product name and its own folder, so decrypting text made
        ' by the first reg must fail.
        Dim oDialogs = Dialogs.Run(Sub() sRead = oOther.decriptThis(sEncrypted))
        Assert.NotEqual("Ann Smith", sRead)
        ' Exactly one message is expected, and its text before the first colon is the product name
        ' joined to "Error".
        Assert.Equal("Other ProductError", oDialogs.Seen.Single.Split(":"c)(0))
    End Sub

    <Fact>
    Public Sub R1_FirstStartIsATrialAndASecondStartReadsRegBack()
        Dim sFolder = NewDataFolder()
        Dim oReg = NewReg(sFolder)
        Assert.True(oReg.IsValidTrial)
        Assert.False(oReg.IsRegistered)
        ' A fresh install counts as day zero, so the days left must fall between 30 and 31.
        Assert.InRange(CInt(oReg.TrialDaysLeft), 30, 31)
        Assert.True(oReg.TipOfDay)

        Dim oData As New cldata
        Assert.True(oData.Open(sFolder, DATA_FILE))
        Dim sStored = oData.GetDataSet("Reg").getField("InstallDate")
        ' InstallDate is stored encrypted, so the raw field must not parse as a date, while
        ' decrypting it must give today.
        Assert.False(IsDate(sStored))
        Assert.Equal(Today, CDate(oReg.decriptThis(sStored)))

        ' A name with a key that is not the name's
        SetReg(sFolder, "Name", oReg.encriptThis("Ann Smith"), "Key", oReg.encriptThis("Bob"), "TipOfDay", "False")
        ' The stored key encrypts "Bob" rather than the name, so the second start reads the name
        ' and the TipOfDay setting back but stays an unregistered trial.
        Dim oSecond = NewReg(sFolder)
        Assert.Equal("Ann Smith", oSecond.RegName)
        Assert.False(oSecond.TipOfDay)
        Assert.False(oSecond.IsRegistered)
        Assert.True(oSecond.IsValidTrial)
    End Sub

    <Fact>
    Public Sub R1_AnEndedTrialOpensTheRegistrationWizard()
        Dim sFolder = NewDataFolder()
        Dim oReg = NewReg(sFolder)
        ' Moving the install date back 40 days ends the trial; the expected "9 Days Ago" is 40
        ' minus 31.
        SetReg(sFolder, "InstallDate", oReg.encriptThis(CStr(Today.AddDays(-40))))

        ' Here the constructor must open windows: first the wizard, whose title is product name
        ' plus "Registration Wizard", then a message reporting how long ago the trial ended.
        Dim oDialogs = Dialogs.Run(Sub() oReg = New clReg(7, "1.0", "Test Product", sFolder, DATA_FILE))
        Assert.Equal("Test Product Registration Wizard", oDialogs.Seen(0))
        Assert.Contains("Your Trial Period ended 9 Days Ago.", oDialogs.Seen(1))
        Assert.False(oReg.IsValidTrial)
        Assert.False(oReg.IsRegistered)
    End Sub

    ''' <summary>
    ''' Each row breaks one rule: an empty name, an empty email, no @, two @, no dot after @, a
    ''' trailing dot, a mismatched verification or an empty verification.
    ''' </summary>
    <Theory>
    <InlineData("", "ann@site.com", "ann@site.com")>
    <InlineData("Ann", "", "")>
    <InlineData("Ann", "ann.site.com", "ann.site.com")>
    <InlineData("Ann", "ann@b@site.com", "ann@b@site.com")>
    <InlineData("Ann", "ann@localhost", "ann@localhost")>
    <InlineData("Ann", "ann@site.com.", "ann@site.com.")>
    <InlineData("Ann", "ann@site.com", "bob@site.com")>
    <InlineData("Ann", "ann@site.com", "")>
    Public Sub R2_WizardChecksNameAndEmailBeforeTheRegistrationSite(ByVal name As String, ByVal email As String, ByVal verify As String)
        Dim bFirstStep As Boolean
        Dim oDialogs = Dialogs.Run(Sub()
                                       Dim frm As New frmReg("Test Product", 7, 1.0)
                                       frm.Show()
                                       frm.txtboxRegName.Text = name
                                       frm.txtboxEmail.Text = email
                                       frm.txtboxEmailVerify.Text = verify
                                       frm.OK_Button.PerformClick()
                                       ' The panel's visibility is read before Close, while the
                                       ' form still shows the step it stayed on.
                                       bFirstStep = frm.PanInitial.Visible
                                       frm.Close()
                                   End Sub)
        Assert.True(bFirstStep)
        ' A rejected entry must raise exactly one message titled "Software Registration" and leave
        ' the first panel showing.
        Assert.Equal("Software Registration", oDialogs.Seen.Single.Split(":"c)(0))
    End Sub

    <Fact>
    Public Sub R2_GoodEntriesMoveOnToTheRegistrationSite()
        Dim frm As frmReg = Nothing
        Dim oDialogs = Dialogs.Run(Sub()
                                       frm = New frmReg("Test Product", 7, 1.0)
                                       frm.Show()
                                       frm.txtboxRegName.Text = "Ann"
                                       frm.txtboxEmail.Text = "ann@site.com"
                                       frm.txtboxEmailVerify.Text = "ann@site.com"
                                       frm.OK_Button.PerformClick()
                                       frm.Close()
                                   End Sub)
        ' Valid entries raise no message; the form keeps the name, and the OK button becomes a
        ' hidden button labelled "OK".
        Assert.Empty(oDialogs.Seen)
        Assert.Equal("Ann", frm.sRegName)
        Assert.Equal("OK", frm.OK_Button.Text)
        Assert.False(frm.OK_Button.Visible)
    End Sub

    <Fact>
    Public Sub R3_R4_SupportAndUpdateWindowsOpen()
        Dim oReg = NewReg(NewDataFolder())
        Dim oDialogs = Dialogs.Run(Sub()
                                       oReg.showSupportForm()
                                       oReg.showUpdateForm()
                                   End Sub)
        ' The two windows are recorded in call order, each titled with the product name.
        Assert.Equal({"Test Product Support", "Test Product Updates"}, oDialogs.Seen)
    End Sub

    <Fact>
    Public Sub R5_TipOfTheDayShowsATipAndSavesItsSetting()
        Dim sFolder = NewDataFolder("The only tip")
        Dim oReg = NewReg(sFolder)
        Dim sTip As String = Nothing
        ' The second argument receives the shown form, so the handler reads the tip and clears the
        ' check box before the form closes.
        Dialogs.Run(Sub() oReg.ShowTipOfDay(), Sub(f)
                                                   sTip = CType(f, frmTipOfDay).lblTip.Text
                                                   CType(f, frmTipOfDay).cbShowTip.Checked = False
                                               End Sub)
        Assert.Equal("The only tip", sTip)
        ' Clearing the box changes the live setting, and the next line shows it was also saved,
        ' because a new reg on the same folder reads False.
        Assert.False(oReg.TipOfDay)
        Assert.False(NewReg(sFolder).TipOfDay)
        ' With the setting off, ShowTipOfDay must open nothing.
        Assert.Empty(Dialogs.Run(Sub() oReg.ShowTipOfDay()).Seen)

        oReg.TipOfDay = True
        ' Setting the property directly also saves it to the data file.
        Assert.True(NewReg(sFolder).TipOfDay)
    End Sub

    <Fact>
    Public Sub R6_DataFileComesFromAnEarlierVersionOrTheProgramFolder()
        Dim sFolder = NewDataFolder("Earlier")
        Dim sNew = IO.Path.Combine(sFolder, "1.2.0.0")
        IO.Directory.CreateDirectory(sNew)
        IO.Directory.CreateDirectory(IO.Path.Combine(sFolder, "1.0.0.0"))
        IO.File.Copy(IO.Path.Combine(sFolder, DATA_FILE), IO.Path.Combine(sFolder, "1.0.0.0", DATA_FILE))
        Dim oReg As clReg = Nothing
        Dialogs.Run(Sub() oReg = New clReg(7, "1.2", "Test Product", sNew, DATA_FILE))
        Assert.True(oReg.checkForUpdatedDataFile(oReg.AppVersion))
        Assert.Contains("Earlier", IO.File.ReadAllText(IO.Path.Combine(sNew, DATA_FILE)))

        ' With no earlier version, the file beside the program
        Dim sProgramFile = IO.Path.Combine(My.Application.Info.DirectoryPath, DATA_FILE)
        ' This file is written beside the test program and deleted again on the last line of this
        ' part, so later runs start without it.
        IO.File.WriteAllText(sProgramFile, "<Data>Shipped</Data>")
        Dim sOther = NewDataFolder()
        IO.File.Delete(IO.Path.Combine(sOther, DATA_FILE))
        Dialogs.Run(Sub() oReg = New clReg(7, "1.2", "Test Product", sOther, DATA_FILE))
        Assert.True(oReg.checkForUpdatedDataFile(oReg.AppVersion))
        Assert.Contains("Shipped", IO.File.ReadAllText(IO.Path.Combine(sOther, DATA_FILE)))
        IO.File.Delete(sProgramFile)

        ' Below version 1.0, with no file to bring forward, the search ends
        IO.File.Delete(IO.Path.Combine(sOther, DATA_FILE))
        Dialogs.Run(Sub() oReg = New clReg(7, "0.5", "Test Product", sOther, DATA_FILE))
        ' With version 0.5 there is neither an earlier version folder nor a program file, so the
        ' check returns False.
        Assert.False(oReg.checkForUpdatedDataFile(oReg.AppVersion))

        ' Where a comma is the decimal separator, the earlier version's file still comes forward
        IO.File.Delete(IO.Path.Combine(sNew, DATA_FILE))
        Dialogs.Run(Sub()
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                        oReg = New clReg(7, "1.2", "Test Product", sNew, DATA_FILE)
                        Assert.Equal(1.2, oReg.AppVersion)
                        Assert.True(oReg.checkForUpdatedDataFile(oReg.AppVersion))
                    End Sub)
        Assert.Contains("Earlier", IO.File.ReadAllText(IO.Path.Combine(sNew, DATA_FILE)))
    End Sub
End Class
