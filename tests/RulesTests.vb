''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RulesTests
    Private ReadOnly m_archive As String = NewArchive()

    Public Sub New()
        ' Only the message culture is set, since these tests compare warnings and results but no
        ' control texts.
        UseDbLogin("1")
        ZALBEREN.Globalization.MessageFactory.Instance.ApplyCulture(New Globalization.CultureInfo("en-GB"))
    End Sub

    <Fact>
    Public Sub ValidLoginStatusWarnsOfEachFailCode()
        Dim expected As String() = {"Invalid user name or password.", "The most users allowed are logged on.", "No DbArchive logon list is available.", "There is no DbArchive user data.", "Your access level does not allow this logon.", "Invalid logon arguments.", "Communications error."}
        WithMain(Sub(main)
                     ' ValidLoginStatus is private, so it is reached by reflection. Codes 1 to 7
                     ' each warn with their own text, in the order of expected, and give False; 0
                     ' and 8 give True with no warning armed for them.
                     Dim validLoginStatus As MethodInfo = GetType(MainForm).GetMethod("ValidLoginStatus", BindingFlags.NonPublic Or BindingFlags.Instance)
                     For code As Integer = 1 To 7
                         ' The answer is armed before each call, since the call itself shows the
                         ' warning.
                         Dim warning As Func(Of String) = AnswerMessage()
                         Assert.False(CBool(validLoginStatus.Invoke(main, {code})))
                         Assert.EndsWith(": " & expected(code - 1), warning())
                     Next
                     Assert.True(CBool(validLoginStatus.Invoke(main, {0})))
                     Assert.True(CBool(validLoginStatus.Invoke(main, {8})))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ConfigurationDialogChecksItsFieldsAndRecordsAChange()
        ' A blank name and the production port make the saved values known, so the later OK
        ' without edits finds no change.
        SaveSetting("DbConsole", "Server", "Name", "")
        SaveSetting("DbConsole", "Server", "Port", CStr(ProductionPort))
        WithMain(Sub(main)
                     Dim seen As New List(Of String)
                     Answer(Sub(dialog)
                                Dim config As ConfigurationDialog = DirectCast(dialog, ConfigurationDialog)
                                seen.Add(config.errorProvider.GetError(config.ServerNameEdit) & "|" & config.OK_Button.Enabled)
                                TypeText(config.ServerNameEdit, "localhost")
                                ' OnKeyPress is protected, so a typed letter is simulated by
                                ' reflection, and the box marks it Handled, refusing it. TypeText
                                ' still sets "314a", so OK shows the port error and the dialog
                                ' stays open.
                                Dim letter As New KeyPressEventArgs("x"c)
                                config.ServerPortEdit.GetType().GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(config.ServerPortEdit, {letter})
                                TypeText(config.ServerPortEdit, "314a")
                                config.OK_Button.PerformClick()
                                seen.Add(letter.Handled & "|" & config.errorProvider.GetError(config.ServerPortEdit) & "|" & config.Visible)
                                TypeText(config.ServerPortEdit, CStr(ProductionPort))
                                config.OK_Button.PerformClick()
                            End Sub)
                     main.TmrMenu.PerformToolClick("menuConfigure")
                     seen.Add(GetSetting("DbConsole", "Server", "Change"))
                     Answer(Sub(dialog) DirectCast(dialog, ConfigurationDialog).OK_Button.PerformClick())
                     main.TmrMenu.PerformToolClick("menuConfigure")
                     seen.Add(GetSetting("DbConsole", "Server", "Change"))
                     ' In order: the blank name's error with OK off; the refused letter, the port
                     ' error and the open dialog; Change True after the name went from blank to
                     ' localhost; Change False after an OK that changed nothing.
                     Assert.Equal({"This field is required.|False", "True|The port must be a number.|True", "True", "False"}, seen)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveWrappersGiveOKOrTheReason()
        ' Connect gives a connection number, and 0 for a host it cannot reach. Each wrapper gives
        ' "OK" or the reason; the added bmp becomes type 4, after the three seeded types, and
        ' hiding with -1 sets its flag to 1.
        Dim connection As Integer = DbArchive.Connect("localhost", ProductionPort)
        Try
            Assert.Equal(0, DbArchive.Connect("archive.invalid", ProductionPort))
            Assert.Equal("OK", DbArchive.GetBLOBMimeArray(connection))
            Assert.Equal(3, DbArchive.GetBLOBMimeArrayCount())
            Assert.Equal("GetBLOBMimeArray failed with return code -1 (Not connected to a DbArchive server)", DbArchive.GetBLOBMimeArray(0))
            Assert.Equal("A MIME type and an extension are required", DbArchive.AddBLOBMimeType(connection, "", "bmp"))
            Assert.Equal("OK", DbArchive.AddBLOBMimeType(connection, "image/bmp", "bmp"))
            Assert.Equal("Unknown BLOB type 9", DbArchive.UpdateBLOBMimeType(connection, 9, "image/x-bmp", "bmp"))
            Assert.Equal("OK", DbArchive.UpdateBLOBMimeType(connection, 4, "image/x-bmp", "bmp"))
            Assert.Equal("Unknown BLOB type 9", DbArchive.HideBLOBMimeType(connection, 9, -1))
            Assert.Equal("OK", DbArchive.HideBLOBMimeType(connection, 4, -1))
            Assert.Contains("4 1 bmp image/x-bmp", Table(m_archive, ProductionPort))
        Finally
            DbArchive.Disconnect(connection)
        End Try
    End Sub

    <Fact>
    Public Sub AddButtonWantsAConnectionALogonAndBothFields()
        WithMain(Sub(main)
                     main.ExtensionTextBox.Text = "gif"
                     main.MimeTextBox.Text = "image/gif"
                     Assert.True(main.AddButton.Enabled)
                     Dim connection As Integer = main.connection
                     main.connection = 0
                     ' A trailing space changes the text, so the enabled state is worked out
                     ' again; setting the same text would raise no TextChanged. The button stays
                     ' off with no connection, and likewise with no logon SID.
                     main.MimeTextBox.Text = "image/gif "
                     Assert.False(main.AddButton.Enabled)
                     main.connection = connection
                     main.logonSID = 0
                     main.MimeTextBox.Text = "image/gif"
                     Assert.False(main.AddButton.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RefusedAddOrUpdateShowsTheArchivesReason()
        WithMain(Sub(main)
                     ' With its dot stripped the extension is empty, so the archive refuses the
                     ' add and the boxes keep what was typed.
                     main.ExtensionTextBox.Text = "."
                     main.MimeTextBox.Text = "text/x-dot"
                     Dim refusal As Func(Of String) = AnswerMessage()
                     main.AddButton.PerformClick()
                     Assert.Equal("Cannot add the BLOB type: A MIME type and an extension are required", refusal())
                     Assert.Equal(".", main.ExtensionTextBox.Text)
                     ClickCell(main.BMSGrid, 1, "Extension")
                     ' The table file is rewritten with type 1's row only, fields parted by tabs,
                     ' so type 2, loaded for update by the click, no longer exists; the refused
                     ' update also refreshes the grid to type 1.
                     File.WriteAllLines(TablePath(m_archive, ProductionPort), Table(m_archive, ProductionPort).Take(1).Select(Function(line) line.Replace(" ", vbTab)))
                     main.MimeTextBox.Text = "image/x-tiff"
                     refusal = AnswerMessage()
                     main.AddButton.PerformClick()
                     Assert.Equal("Cannot update the BLOB type: Unknown BLOB type 2", refusal())
                     Assert.Equal({"1"}, GridColumn(main, "TypeNo"))
                 End Sub)
    End Sub
End Class
