''' <summary>One test for each job in JOBS.md, through MainForm as the program joins it.</summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own path from NewArchive;
    ''' Table reads the type rows under it and the style test writes its styles folder there.
    ''' </summary>
    Private ReadOnly m_archive As String = NewArchive()

    Public Sub New()
        ' With "1" the main form starts without a LoginForm to answer;
        ' LoginFormLogsOnWithoutDbLogin switches to "0" and answers that form first. Both cultures
        ' are set to en-GB because the tests compare message texts and control texts alike in
        ' English.
        UseDbLogin("1")
        ZALBEREN.Globalization.MessageFactory.Instance.ApplyCulture(New Globalization.CultureInfo("en-GB"))
        ZALBEREN.Globalization.UIFactory.Instance.ApplyCulture(New Globalization.CultureInfo("en-GB"))
    End Sub

    <Fact>
    Public Sub StartListsTheEnvironmentsTypes()
        WithMain(Sub(main)
                     ' Start shows the default environment in the first status panel and lists
                     ' types 1 and 2 only, because type 3 starts hidden, as the show-hidden test
                     ' finds once hidden types are listed.
                     Assert.Equal("Production", main.sbBLOBTypeManager.Panels(0).Text)
                     Assert.Equal({"1", "2"}, GridColumn(main, "TypeNo"))
                     Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(form) form.Modal)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddStripsTheDotsAndActivatesTheNewRow()
        WithMain(Sub(main)
                     ' The dots are stripped wherever they stand, so ".g.if" is stored as gif; the
                     ' Add button stays off until the MIME box is filled too.
                     main.ExtensionTextBox.Text = ".g.if"
                     Assert.False(main.AddButton.Enabled)
                     main.MimeTextBox.Text = "image/gif"
                     Assert.True(main.AddButton.Enabled)
                     main.AddButton.PerformClick()
                     Pump()
                     ' Table rows read as number, hidden flag, extension and MIME type, so the new
                     ' type is number 4, the next after the three seeded ones, and starts
                     ' unhidden.
                     Assert.Contains("4 0 gif image/gif", Table(m_archive, ProductionPort))
                     Assert.Equal("", main.ExtensionTextBox.Text & main.MimeTextBox.Text)
                     Assert.Equal("4", main.BMSGrid.ActiveRow.Cells("TypeNo").Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub UpdateChangesTheClickedType()
        WithMain(Sub(main)
                     ' Hidden types are shown first, so the grid holds all three rows; the final
                     ' MimeType list, which still has the hidden msword type, proves the refresh
                     ' after the update keeps that state.
                     main.TmrMenu.PerformToolClick("menuShowHidden")
                     ' Clicking a cell loads its row into the boxes and turns Add into Update; the
                     ' Down key then moves to row 1 and loads tif the same way, without another
                     ' click.
                     ClickCell(main.BMSGrid, 0, "MimeType")
                     Assert.Equal("pdf", main.ExtensionTextBox.Text)
                     Assert.Equal("&Update", main.AddButton.Text)
                     PressKey(main.BMSGrid, Keys.Down)
                     Assert.Equal("tif", main.ExtensionTextBox.Text)
                     Assert.Equal(1, main.BMSGrid.ActiveRow.Index)
                     main.MimeTextBox.Text = "image/x-tiff"
                     ' The update keeps the type number and hidden flag (2 0) and swaps only the
                     ' MIME type, after which the button returns to Add.
                     main.AddButton.PerformClick()
                     Pump()
                     Assert.Contains("2 0 tif image/x-tiff", Table(m_archive, ProductionPort))
                     Assert.Equal({"application/pdf", "image/x-tiff", "application/msword"}, GridColumn(main, "MimeType"))
                     Assert.Equal("&Add", main.AddButton.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub HiddenBoxHidesATypeThatShowHiddenListsAgain()
        WithMain(Sub(main)
                     ' Ticking the Hidden cell of row 1 (type 2) stores flag 1 and drops the row
                     ' from the grid at once, leaving only type 1.
                     ClickCell(main.BMSGrid, 1, "Hidden")
                     Assert.Contains("2 1 tif image/tiff", Table(m_archive, ProductionPort))
                     Assert.Equal({"1"}, GridColumn(main, "TypeNo"))
                     ' menuShowHidden toggles: the first click lists all three types, the second
                     ' leaves hidden ones out again. Unticking row 2 (type 3) clears its flag, so
                     ' after the second click types 1 and 3 remain.
                     main.TmrMenu.PerformToolClick("menuShowHidden")
                     Assert.Equal({"1", "2", "3"}, GridColumn(main, "TypeNo"))
                     ClickCell(main.BMSGrid, 2, "Hidden")
                     Assert.Contains("3 0 doc application/msword", Table(m_archive, ProductionPort))
                     main.TmrMenu.PerformToolClick("menuShowHidden")
                     Assert.Equal({"1", "3"}, GridColumn(main, "TypeNo"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ConfigureConnectsToTheServerEntered()
        ' An empty server name is saved first, so the dialog opens blank and the test must type
        ' both name and port.
        SaveSetting("DbConsole", "Server", "Name", "")
        WithMain(Sub(main)
                     ' The answer is set up before the menu click, since the dialog opens inside
                     ' PerformToolClick, which returns only once it is closed; the same holds for
                     ' every Answer below.
                     Answer(Sub(dialog)
                                Dim config As ConfigurationDialog = DirectCast(dialog, ConfigurationDialog)
                                TypeText(config.ServerNameEdit, "localhost")
                                TypeText(config.ServerPortEdit, CStr(TestPort))
                                config.OK_Button.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuConfigure")
                     ' Change reads "True" because the server differs from the saved one, and the
                     ' grid now holds the test server's one type, csv.
                     Assert.Equal("True", GetSetting("DbConsole", "Server", "Change"))
                     Assert.Equal({"csv"}, GridColumn(main, "Extension"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductTexts()
        WithMain(Sub(main)
                     Dim texts As String() = Nothing
                     Answer(Sub(dialog)
                                Dim about As AboutBox = DirectCast(dialog, AboutBox)
                                texts = {about.Text, about.LabelProductName.Text, about.LabelVersion.Text, about.LabelCompanyName.Text, about.TextBoxDescription.Text}
                                about.OKButton.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuAbout")
                     Assert.Equal({"About BLOB Type Manager", "DbArchive BLOB Type Manager", "Version 2.0.1", "JALVERIA Limited", "Lists, adds, updates and hides the BLOB MIME types of a DbArchive server."}, texts)
                 End Sub)
    End Sub

    <Fact>
    Public Sub HelpReturnsQuietly()
        WithMain(Sub(main)
                     main.TmrMenu.PerformToolClick("mniHelp")
                     Pump()
                     Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(form) form.Modal)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangeEnvironmentListsTheOtherServersTypes()
        WithMain(Sub(main)
                     Answer(Sub(dialog)
                                ' The environment dialog has exactly one list; choosing Test makes
                                ' the first panel show it and the second panel the message for the
                                ' change.
                                Find(Of ComboBox)(dialog).Single().SelectedItem = "Test"
                                dialog.AcceptButton.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuChangeEnvironment")
                     Assert.Equal("Test", main.sbBLOBTypeManager.Panels(0).Text)
                     Assert.Equal("New environment - Test", main.sbBLOBTypeManager.Panels(1).Text)
                     Assert.Equal({"csv"}, GridColumn(main, "Extension"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangeUserSignsInTheNewUserOrChangesNothing()
        WithMain(Sub(main)
                     ' Cancelling leaves the user as it was and reports No change; accepting with
                     ' a name in the first text box signs that user in.
                     Answer(Sub(dialog) dialog.CancelButton.PerformClick())
                     main.TmrMenu.PerformToolClick("menuChangeUser")
                     Assert.Equal("No change", main.sbBLOBTypeManager.Panels(1).Text)
                     Answer(Sub(dialog)
                                Find(Of TextBox)(dialog)(0).Text = "alice"
                                dialog.AcceptButton.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuChangeUser")
                     Assert.Equal("New user", main.sbBLOBTypeManager.Panels(1).Text)
                     Assert.Equal("alice", main.m_dblilogon.GetUserName())
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangePasswordWantsTheNewPasswordTwice()
        WithMain(Sub(main)
                     Dim passwords As Form = Nothing
                     Dim warning As Func(Of String) = Nothing
                     Dim stayedOpen As Boolean
                     Answer(Sub(dialog)
                                passwords = dialog
                                ' Box 1 takes the new password and box 2 its repeat; box 0 is left
                                ' alone. The first accept, with a mismatch, raises the warning
                                ' AnswerMessage was set for and leaves the dialog open; the
                                ' second, with matching entries, sets DialogResult OK.
                                Dim boxes As TextBox() = Find(Of TextBox)(dialog)
                                boxes(1).Text = "new"
                                boxes(2).Text = "other"
                                warning = AnswerMessage()
                                dialog.AcceptButton.PerformClick()
                                stayedOpen = dialog.Visible
                                boxes(2).Text = "new"
                                dialog.AcceptButton.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuChangePassword")
                     Assert.Equal("Change Password: The new password is empty or the two do not match.", warning())
                     Assert.True(stayedOpen)
                     Assert.Equal(DialogResult.OK, passwords.DialogResult)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangeLanguageTurnsTheTextsIntoItAndBack()
        WithMain(Sub(main)
                     ' Switching to German and back must restore every text, so the last status
                     ' message and the Add button's caption are checked in English.
                     For Each language As String In {"de-DE", "en-GB"}
                         Answer(Sub(dialog)
                                    Dim list As ComboBox = Find(Of ComboBox)(dialog).Single()
                                    list.SelectedItem = list.Items.Cast(Of Globalization.CultureInfo)().Single(Function(culture) culture.Name = language)
                                    dialog.AcceptButton.PerformClick()
                                End Sub)
                         main.TmrMenu.PerformToolClick("menuChangeLanguage")
                     Next
                     Assert.Equal("New language - English", main.sbBLOBTypeManager.Panels(1).Text)
                     Assert.Equal("&Add", main.AddButton.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CurrentStatusShowsUserEnvironmentAndLanguage()
        WithMain(Sub(main)
                     Dim shown As String() = Nothing
                     Answer(Sub(dialog)
                                ' The labels come in caption and value pairs: user, environment,
                                ' default environment, language and default language.
                                shown = Find(Of Label)(dialog).Select(Function(label) label.Text).ToArray()
                                dialog.Close()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuCurrentStatus")
                     Assert.Equal({"User", Environment.UserName, "Environment", "Production", "Default environment", "Production", "Language", "en-GB", "Default language", "en-GB"}, shown)
                 End Sub)
    End Sub

    <Fact>
    Public Sub WindowOpensWhereItWasClosed()
        ' The second main form opens with the bounds the first had when it closed, so position and
        ' size survive a restart.
        WithMain(Sub(main) main.Bounds = New Drawing.Rectangle(123, 77, 700, 500))
        WithMain(Sub(main) Assert.Equal(New Drawing.Rectangle(123, 77, 700, 500), main.Bounds))
    End Sub

    <Fact>
    Public Sub ExitClosesAndEndsTheSession()
        WithMain(Sub(main)
                     main.TmrMenu.PerformToolClick("menuExit")
                     Pump()
                     Assert.True(main.IsDisposed)
                     Assert.Equal("", main.m_dblilogon.GetSID())
                 End Sub)
    End Sub

    <Fact>
    Public Sub LoginFormLogsOnWithoutDbLogin()
        ' With "0" the LoginForm shows while the main form starts, so its answer is set before
        ' WithMain; OK stays off until a password is typed.
        UseDbLogin("0")
        Answer(Sub(dialog)
                   Dim login As LoginForm = DirectCast(dialog, LoginForm)
                   Assert.False(login.OK.Enabled)
                   login.PasswordTextBox.Text = "secret"
                   Assert.True(login.OK.Enabled)
                   login.OK.PerformClick()
               End Sub)
        WithMain(Sub(main)
                     Assert.Equal({"1", "2"}, GridColumn(main, "TypeNo"))
                     ' With the connection cleared, a LoginForm shown again refuses the logon and
                     ' warns, and the answer then closes the form itself.
                     main.connection = 0
                     Dim refusal As Func(Of String) = Nothing
                     Answer(Sub(dialog)
                                refusal = AnswerMessage()
                                DirectCast(dialog, LoginForm).OK.PerformClick()
                                dialog.Close()
                            End Sub)
                     Global.BLOBTypeManager.My.MyProject.Forms.LoginForm.ShowDialog()
                     Assert.EndsWith(": The DbArchive logon failed.", refusal())
                 End Sub)
    End Sub

    <Fact>
    Public Sub InstalledStyleGivesTheAboutBoxItsLogo()
        ' A style named Blue is installed under the archive folder, with an empty style library
        ' and a 40 by 20 logo, and the registry names its folder and name; the about box's one
        ' picture box must then show that logo.
        Dim styles As String = Path.Combine(m_archive, "styles")
        Directory.CreateDirectory(Path.Combine(styles, "Blue"))
        File.WriteAllText(Path.Combine(styles, "Blue", "Controls.isl"), "")
        Using logo As New Drawing.Bitmap(40, 20)
            logo.Save(Path.Combine(styles, "Blue", "masterlogo.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Using style As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\ElviRa\Style")
            style.SetValue("StylePath", styles)
            style.SetValue("Style", "Blue")
        End Using
        Try
            WithMain(Sub(main)
                         Dim logo As Drawing.Image = Nothing
                         Answer(Sub(dialog)
                                    logo = Find(Of PictureBox)(dialog).Single().Image
                                    dialog.Close()
                                End Sub)
                         main.TmrMenu.PerformToolClick("menuAbout")
                         Assert.Equal(New Drawing.Size(40, 20), logo.Size)
                     End Sub)
        Finally
            ' The registry key is removed even when the test fails, so no other test opens with
            ' the style.
            Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\ElviRa\Style")
        End Try
    End Sub
End Class
