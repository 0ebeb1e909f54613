' Runs the main window of a tool that lists, adds, edits and hides the MIME type and file
' extension pairs kept by an archive server, reached through the DbArchive calls. On Shown the
' form authenticates through DbLogin when the registry asks for it; LoadData then finds the
' archive server, connects and logs on, and LoadFromServer fetches the list and rebuilds the grid
' through UpdateDisplayFromDLL. The fields connection, logonSID and curBLOB are shared state,
' where zero means not connected, not logged on and no row being edited, and UpdateAddButtonStatus
' reads all three. Grid clicks and arrow keys copy a row into the edit boxes, AddButton_Click
' saves and reloads, and a Hidden checkbox change is sent to the server at once.
Imports COA.Globalization
Imports Infragistics.Win.UltraWinGrid
Imports DbLoginLib.Util
Imports COA.Infrastructure.Common.MessageBoxEx
Imports Microsoft.Win32
Public Class MainForm
    Inherits BaseForm

#Region "Style Inter Operation."

    ''' <summary>
    ''' Loads the control style file and the form skin from a style folder and points the
    ''' ApplicationIcon and BranchLogo settings into that folder. It returns False on every path,
    ''' and callers in this form ignore the result.
    ''' </summary>
    Public Function ApplyStyling(ByVal resourceName As String, ByVal loadFavIcon As Boolean) As Boolean
        Dim styleKey As RegistryKey
        Dim programsPath As String
        styleKey = Registry.CurrentUser.CreateSubKey("Styles")
        ' The default folder sits under the common program files folder, for example "C:\Program
        ' Files\Common Files" joined with the shared Styles subpath.
        programsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
        Dim stylePath As String = System.IO.Path.Combine(programsPath, "ElviRa Shared\Styles")
        Dim styleName As String = "Current"
        ' Machine-wide values are read first and user values second, so a per-user StylePath or
        ' Style overrides the machine one, and each keeps the earlier value as its default when
        ' missing.
        styleKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\ElviRa\Style")
        If styleKey IsNot Nothing Then
            stylePath = styleKey.GetValue("StylePath", stylePath).ToString()
            styleName = styleKey.GetValue("Style", styleName).ToString()
            styleKey.Close()
        End If
        styleKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\ElviRa\Style")
        If styleKey IsNot Nothing Then
            stylePath = styleKey.GetValue("StylePath", stylePath).ToString()
            styleName = styleKey.GetValue("Style", styleName).ToString()
            styleKey.Close()
        End If
        If (Not String.IsNullOrEmpty(stylePath)) And (Not String.IsNullOrEmpty(styleName)) Then
            ' The style folder is the base path plus the style name, for example
            ' "...\Styles\Current" when no registry value exists; the control and form style files
            ' are optional and each loads only if it exists.
            stylePath = System.IO.Path.Combine(stylePath, styleName)
            Dim controlsPath As String = System.IO.Path.Combine(stylePath, "Controls.isl")
            Dim formsPath As String = System.IO.Path.Combine(stylePath, "Forms.vssf")
            If System.IO.File.Exists(controlsPath) Then
                Infragistics.Win.AppStyling.StyleManager.Load(controlsPath)
            End If
            If System.IO.File.Exists(formsPath) Then
                Dim vs As New SkinSoft.VisualStyler.VisualStyler
                ' The skin licence is read from the resource set named by resourceName in this
                ' assembly, and the skin is applied only when that resource yields a licence
                ' object.
                Dim rm As New System.Resources.ResourceManager(resourceName, System.Reflection.Assembly.GetExecutingAssembly())
                If (Not vs Is Nothing) And (Not rm Is Nothing) Then
                    vs.License = CType(rm.GetObject("visualStyler1.License"), SkinSoft.VisualStyler.Licensing.VisualStylerLicense)
                    If vs.License IsNot Nothing Then
                        vs.TargetControls = SkinSoft.VisualStyler.TargetControls.All
                        vs.LoadVisualStyle(formsPath)
                    End If
                End If
            End If

            ' Under Mono ConfigurationManager.AppSettings is a read-only copy of the configuration the
            ' application has loaded, so the settings are set in that configuration itself.
            Dim configSystem As Object = GetType(System.Configuration.ConfigurationManager).GetProperty("ConfigurationSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing, Nothing)
            Dim appSettings As System.Configuration.KeyValueConfigurationCollection = CType(configSystem.GetType().GetProperty("Configuration", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(configSystem, Nothing), System.Configuration.Configuration).AppSettings.Settings
            If loadFavIcon Then
                ' Each key is removed before Add so that it ends up holding just the one path
                ' written here.
                appSettings.Remove("ApplicationIcon")
                appSettings.Add("ApplicationIcon", System.IO.Path.Combine(stylePath, "favicon.ico"))
            End If

            appSettings.Remove("BranchLogo")
            appSettings.Add("BranchLogo", System.IO.Path.Combine(stylePath, "masterlogo.jpg"))
        End If


        Return False
    End Function

#End Region

#Region " Public Enumerations "
    ''' <summary>
    ''' Values are compared with the integer fail reason returned by DbCSSIDLogon. None is 0, which
    ''' is also the value the callers give loginFailReason before the logon.
    ''' </summary>
    Public Enum LoginFailReasonType
        None
        Invalid_UserName
        Max_Users_LoggedOn
        No_Logon_List
        No_User_Data
        Invalid_Access_Level
        Invalid_Args
        Comms_Error
    End Enum
#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' The DbLogin session is ended only when it was started through DbLogin; an open archive
    ''' connection is logged off and closed.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Logoff comes before Disconnect on the same handle, the order used wherever this form
        ' drops a connection.
        If UseDbLogin() Then
            m_dblilogon.EndSession()
        End If
        If connection <> 0 Then
            DbArchive.Logoff(connection)
            DbArchive.Disconnect(connection)
        End If
    End Sub

    ''' <summary>
    ''' Below 300 pixels of width the layout is left as it is. Otherwise the button stays 115 pixels
    ''' from the right edge and the MIME box stretches to 6 pixels short of it; for example, Width
    ''' 799 puts the button at 684, and with the box at Left 100 its width becomes 578.
    ''' </summary>
    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.Width < 300 Then Exit Sub
        AddButton.Left = Me.Width - 115

        MimeTextBox.Width = AddButton.Left - 6 - MimeTextBox.Left

    End Sub

#End Region

    ''' <summary>
    ''' connection is the DbArchive handle, 0 meaning none open; logonSID is the archive logon
    ''' number, 0 meaning not logged on; curBLOB is the type number of the row loaded for editing, 0
    ''' meaning a new entry.
    ''' </summary>
    Public userName As String
    Public password As String
    Public logonSID As UInt32
    Public connection As Integer = 0
    Public serverName As String
    Public serverPort As Integer
    Public curBLOB As UInt32
    ''' <summary>
    ''' The DbLogin session lives as long as the form; the menu handlers read the user name,
    ''' environment, language and login type from it.
    ''' </summary>
    Public m_dblilogon As New DbLoginLib.Session
    Public dbLoginSID As String

    ''' <summary>
    ''' Holds the TypeNo text of the row whose Hidden cell is being changed, so the same row can be
    ''' found again after the grid is rebuilt.
    ''' </summary>
    Private m_LastEditedType As String
    '___________________________________________________________________________
    Private Sub ShowConfig()

        ' After the dialog closes with OK, the server name and port are re-read from the saved
        ' settings, and an empty saved value leaves the current one in place. The port defaults to
        ' 31417, and its text is converted implicitly to an Integer.
        Dim loginFailReason As Integer = 0
        If ConfigurationDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Not String.IsNullOrEmpty(GetSetting("DbConsole", "Server", "Name", String.Empty)) Then
                serverName = GetSetting("DbConsole", "Server", "Name", String.Empty)
            End If
            If Not String.IsNullOrEmpty(GetSetting("DbConsole", "Server", "Port", "31417")) Then
                serverPort = GetSetting("DbConsole", "Server", "Port", "31417")
            End If
            ' Check if we need to open the connection
            Dim bServerChanged = Boolean.Parse(GetSetting("DbConsole", "Server", "Change", "True"))
            If bServerChanged Then
                ' If the connection has already been opened, then close it
                If connection <> 0 Then
                    DbArchive.Logoff(connection)
                    DbArchive.Disconnect(connection)
                End If
                connection = DbArchive.Connect(serverName, serverPort)
                If connection = 0 Then
                    ' A failed connect disables the main panel and stops before any logon, so
                    ' logonSID keeps its previous value.
                    MsgBox(MessageFactory.GetString("ErrorConnection") + serverName + " " + MessageFactory.GetString("ErrorPort") + CStr(serverPort))
                    Me.UltraGridBagLayoutPanel2.Enabled = False
                    Return
                End If
                ' The logon uses the DbLogin session ID stored in dbLoginSID, so a DbLogin session
                ' has to be granted beforehand for this to succeed.
                Dim sid As Integer = DbArchive.DbCSSIDLogon(connection, dbLoginSID, loginFailReason)
                ' Check if we got a valid SID and if so then enable the main window buttons
                If loginFailReason = LoginFailReasonType.None Then
                    logonSID = CType(sid, UInt32)
                    Me.UltraGridBagLayoutPanel2.Enabled = True
                    UpdateAddButtonStatus()
                    ' LoadFromServer refetches the type list over the new connection and rebuilds
                    ' the grid.
                    LoadFromServer()
                Else
                    ' A rejected logon is shown, and the old session number is dropped so Add stays off.
                    ValidLoginStatus(loginFailReason)
                    logonSID = 0
                    UpdateAddButtonStatus()
                End If

            ElseIf connection = 0 Then
                ' try making the connection
                connection = DbArchive.Connect(serverName, serverPort)
                ' Disable if we can not connect.
                If connection = 0 Then
                    ' This branch repeats the connect and logon steps of the branch above for the
                    ' case where the settings did not change but no connection is open.
                    MsgBox(MessageFactory.GetString("ErrorConnection") + serverName + " " + MessageFactory.GetString("ErrorPort") + CStr(serverPort))
                    Me.UltraGridBagLayoutPanel2.Enabled = False
                    Return
                End If
                Dim sid As Integer = DbArchive.DbCSSIDLogon(connection, dbLoginSID, loginFailReason)
                ' Check if we got a valid SID and if so then enable the main window buttons
                If loginFailReason = LoginFailReasonType.None Then
                    logonSID = CType(sid, UInt32)
                    Me.UltraGridBagLayoutPanel2.Enabled = True
                    UpdateAddButtonStatus()
                    LoadFromServer()
                Else
                    ' A rejected logon is shown, and the old session number is dropped so Add stays off.
                    ValidLoginStatus(loginFailReason)
                    logonSID = 0
                    UpdateAddButtonStatus()
                End If
            Else
                ' Already connected with unchanged settings: the panel is simply re-enabled and
                ' nothing is reloaded.
                Me.UltraGridBagLayoutPanel2.Enabled = True
            End If
        End If
    End Sub

    Private Sub UpdateDisplayFromDLL()
        ' Builds a fresh table on each call, so the grid always shows exactly the current entries.
        ' Columns must stay in the order TypeNo, Hidden, Extension, MimeType, because ActiveRow
        ' reads cells by position 0, 2 and 3.
        Dim dTable As New DataTable("DllData")
        ' TypeNo is stored as text, which is why getLastEditedRow compares it with a string and
        ' the click handlers parse it with UInt32.Parse.
        Dim BLOBTypeColumn As DataColumn = New DataColumn("TypeNo")
        BLOBTypeColumn.DataType = System.Type.GetType("System.String")
        dTable.Columns.Add(BLOBTypeColumn)

        Dim hiddenColumn As DataColumn = New DataColumn("Hidden")
        hiddenColumn.DataType = System.Type.GetType("System.Boolean")
        dTable.Columns.Add(hiddenColumn)

        Dim extensionColumn As DataColumn = New DataColumn("Extension")
        extensionColumn.DataType = System.Type.GetType("System.String")
        dTable.Columns.Add(extensionColumn)

        Dim MimeColumn As DataColumn = New DataColumn("MimeType")
        MimeColumn.DataType = System.Type.GetType("System.String")
        dTable.Columns.Add(MimeColumn)

        ' When the show-hidden toggle is checked every entry is listed; otherwise only entries
        ' whose hidden flag is 0 are. The menu item calls only this method, so it re-filters
        ' without fetching from the server again.
        Dim stsbtnHidden As Infragistics.Win.UltraWinToolbars.StateButtonTool = TmrMenu.Tools("menuShowHidden")

        ' Entries are read by index with no connection argument; LoadFromServer calls
        ' GetBLOBMimeArray just before this, and a count of 0 leaves an empty grid.
        For index As Int64 = 0 To DbArchive.GetBLOBMimeArrayCount() - 1
            If (DbArchive.GetBMSHidden(index) = 0) Or stsbtnHidden.Checked Then
                Dim newRow As DataRow = dTable.NewRow()

                newRow("TypeNo") = DbArchive.GetBMSBLOBType(index)
                newRow("Hidden") = DbArchive.GetBMSHidden(index)
                ' Each character of the returned text is turned into a byte of the system default
                ' code page, and those bytes are read as UTF-8. AddButton_Click applies the
                ' reverse conversion before sending, so stored values round-trip through the two
                ' encodings.
                newRow("Extension") = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.Default.GetBytes(DbArchive.GetBMSExtension(index)))
                newRow("MimeType") = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.Default.GetBytes(DbArchive.GetBMSMimeType(index)))
                dTable.Rows.Add(newRow)
            End If
        Next
        BMSGrid.DataSource = dTable

    End Sub

    ''' <summary>
    ''' Does nothing without a connection. A non-OK reply is shown with its padding trimmed, yet the
    ''' grid is still rebuilt from whatever entries DbArchive then holds.
    ''' </summary>
    Private Sub LoadFromServer()
        Dim result As String
        If connection = 0 Then Exit Sub
        result = DbArchive.GetBLOBMimeArray(connection)
        If result <> "OK" Then
            MsgBox(Trim(result), MsgBoxStyle.OkOnly, MessageFactory.GetString("ErrorGetMime"))
        End If
        ' Update summary grid
        UpdateDisplayFromDLL()
    End Sub

    '_________________________________________________________________________
    ' ToolClick
    Private Sub TmrMenu_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TmrMenu.ToolClick

        ' Determine which menu tool was selected 
        Dim strKey As String = e.Tool.Key
        Dim previousUserName As String

        ' Each case matches a toolbar tool key; a key with no case, for example a separator, does
        ' nothing.
        Select Case strKey
            Case "menuConfigure"
                ShowConfig()

            Case "menuExit"
                Me.Close()
            Case "menuAbout"
                AboutBox.ShowDialog()
            Case "menuShowHidden"
                UpdateDisplayFromDLL()
            Case "menuChangeEnvironment"
                ' The environment dialog receives changeEnvironment as its callback; any result
                ' other than OK only reports that nothing changed.
                m_dialogParams = New Hashtable()
                m_dialogParams.Add("UserName", m_dblilogon.GetUserName)
                m_dialogParams.Add("CurrEnv", m_runningEnv)
                m_dialogParams.Add("DefaultEnv", m_dblilogon.GetCurDefaultEnv)
                m_dialogParams.Add("AppName", "Dbarchive")
                m_dialogParams.Add("CurrLanguage", m_runningLanguage)
                Dim frmc As New DbLoginLib.frmChangeEnvironment(m_dialogParams)
                frmc.changeEnvironment = New DbLoginLib.Util.ChangeEnvironment(AddressOf changeEnvironment)
                If frmc.ShowDialog <> DialogResult.OK Then
                    UpdateStatus(MessageFactory.GetString("NoChange"))
                End If
            Case "menuChangeUser"
                ' The user name is taken before the logon dialog, so a change of user can be
                ' detected afterwards; only a different user resets the environment, the status
                ' panel and the language, and the language is applied without its own status
                ' message.
                previousUserName = m_dblilogon.GetUserName()
                LogbackInSelection()
                Me.AfterChangeUser()
                If previousUserName <> m_dblilogon.GetUserName Then
                    m_runningEnv = m_dblilogon.GetStartupEnvironment
                    sbBLOBTypeManager.Panels(0).Text = m_runningEnv
                    Me.changeLanguage(m_dblilogon.GetCurLanguage(m_runningEnv), False)
                    UpdateStatus(MessageFactory.GetString("NewUser"))
                Else
                    UpdateStatus(MessageFactory.GetString("NoChange"))
                End If
            Case "menuChangePassword"
                m_dialogParams = New Hashtable()
                m_dialogParams.Add("UserName", m_dblilogon.GetUserName)
                m_dialogParams.Add("CurrLanguage", m_runningLanguage)

                Dim frmc As New DbLoginLib.frmChangePassword(m_dialogParams)
                If frmc.ShowDialog <> DialogResult.OK Then
                    UpdateStatus(MessageFactory.GetString("NoChange"))
                End If
            Case "menuChangeLanguage"
                m_dialogParams = New Hashtable()
                m_dialogParams.Add("UserName", m_dblilogon.GetUserName)
                m_dialogParams.Add("EnvName", m_runningEnv)
                m_dialogParams.Add("CurrLanguage", m_runningLanguage)
                m_dialogParams.Add("DefaultLanguage", m_dblilogon.GetCurLanguage(m_runningEnv))
                ' The language choices come from the LanguageList application setting; the dialog
                ' calls back into changeLanguage with the chosen name.
                m_dialogParams.Add("LanguageList", System.Configuration.ConfigurationManager.AppSettings("LanguageList").ToString)
                Dim frmc As New DbLoginLib.frmChangeLanguage(m_dialogParams)
                frmc.changeLanguage = New DbLoginLib.Util.ChangeLanguage(AddressOf changeLanguage)
                If frmc.ShowDialog <> DialogResult.OK Then
                    UpdateStatus(MessageFactory.GetString("NoChange"))
                End If
            Case "menuCurrentStatus"
                m_dialogParams = New Hashtable()
                m_dialogParams.Add("UserName", m_dblilogon.GetUserName)
                m_dialogParams.Add("CurEnvName", m_runningEnv)
                m_dialogParams.Add("DefaultEnvName", m_dblilogon.GetCurDefaultEnv)
                m_dialogParams.Add("CurrLanguage", m_runningLanguage)
                m_dialogParams.Add("DefaultLanguage", m_dblilogon.GetCurLanguage(m_runningEnv))
                Dim frmc As New DbLoginLib.frmCurrentStatus(m_dialogParams)
                frmc.ShowDialog(Me)
            Case "mniHelp"
                ' Opens help through HelpFile with the context "10" and the tool key.
                HelpFile.GetHelp(Me, "10", "", "mniHelp")
        End Select


    End Sub 'TmrMenu_ToolClick

    ''' <summary>
    ''' Panel 0 of the status bar always shows the requested environment, even when it is unchanged.
    ''' A new environment is stored first, because LoadData(True) uses m_runningEnv to find the
    ''' archive server for that environment before it reconnects.
    ''' </summary>
    Private Sub changeEnvironment(ByVal EnvName As String)
        sbBLOBTypeManager.Panels(0).Text = EnvName
        If EnvName = m_runningEnv Then
            UpdateStatus(MessageFactory.GetString("NoChange"))
        Else
            m_runningEnv = EnvName
            UpdateStatus(MessageFactory.GetString("NewEnvironment") + " - " + EnvName)

            LoadData(True)
            ' Need to add the changeLanguage function, otherwise does not sweep the status
            Me.changeLanguage(m_dblilogon.GetCurLanguage(m_runningEnv), False)
        End If
    End Sub


    ''' <summary>
    ''' This one-argument form fits the language dialog's callback and reports the change on the
    ''' status bar.
    ''' </summary>
    Private Sub changeLanguage(ByVal LanguageName As String)
        changeLanguage(LanguageName, True)
    End Sub
    ''' <summary>
    ''' The culture is applied to the interface and messages even when the language is unchanged, so
    ''' all texts are refreshed. For a new language the Add/Update caption is rebuilt in that
    ''' language through UpdateAddButtonStatus.
    ''' </summary>
    Private Sub changeLanguage(ByVal LanguageName As String, ByVal bUpdateStatus As Boolean)
        ' A language name that is not a valid culture name makes the CultureInfo constructor
        ' throw.
        Dim cult As New System.Globalization.CultureInfo(LanguageName)
        UIFactory.Instance.ApplyCulture(cult)
        MessageFactory.Instance.ApplyCulture(New System.Globalization.CultureInfo(LanguageName))
        If LanguageName = m_runningLanguage Then

            ' For an unchanged language, "no change" is held back when panel 1 already shows the
            ' new-environment message for the current environment, so the message written by
            ' changeEnvironment is kept. For example, after a switch to environment "Test", the
            ' panel text "<NewEnvironment> - Test" is left alone.
            If bUpdateStatus And (Not sbBLOBTypeManager.Panels(1).Text = MessageFactory.GetString("NewEnvironment") + " - " + m_runningEnv) Then
                UpdateStatus(MessageFactory.GetString("NoChange"))
            End If
        Else
            m_runningLanguage = LanguageName

            If bUpdateStatus Then
                UpdateStatus(MessageFactory.GetString("NewLanguage") + " - " + MessageFactory.GetString(m_runningLanguage))
            End If
            UpdateAddButtonStatus()
        End If
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The status callback is set before authenticating, so the messages DbLogin reports during
        ' logon reach the status bar.
        m_dblilogon.updateStatus = New DbLoginLib.Util.UpdateStatus(AddressOf UpdateStatus)
        If UseDbLogin() Then
            ' If DbLogin authentication fails the form closes at once and no archive data is
            ' loaded.
            If Not DbLIAuthenticationProcess() Then
                Me.Close()
                Return
            Else
                Me.AfterChangeUser()
                m_runningEnv = m_dblilogon.GetStartupEnvironment

                sbBLOBTypeManager.Panels(0).Text = m_runningEnv

                ' Environment, language and user name come from the session before changeLanguage
                ' runs, so the comparison with m_runningLanguage there finds the language
                ' unchanged.
                m_runningLanguage = m_dblilogon.GetCurLanguage(m_runningEnv)
                m_username = m_dblilogon.GetUserName
                Me.changeLanguage(m_runningLanguage, True)
            End If


        End If
        ' Runs in both login modes; true forces a fresh server lookup for the running environment.
        LoadData(True)
    End Sub
    Private m_dialogParams As New Hashtable
    Private m_runningEnv As String
    Private m_runningLanguage As String
    Private m_username As String

    ''' <summary>
    ''' Looks up the archive server when asked to, or when none is known yet; if the lookup finds
    ''' none the form closes. Any open connection is then dropped before reconnecting, so each call
    ''' leaves at most one connection open.
    ''' </summary>
    Private Sub LoadData(ByVal findServers As Boolean)
        If findServers Or String.IsNullOrEmpty(serverName) Then
            ' The server is looked up by environment, for the write role of DbArchive, and
            ' serverPort is passed along with the name.
            serverName = SyriRia.DbLoginIf.FindServer(m_runningEnv, "DbArchive", "Write", serverPort)
            If String.IsNullOrEmpty(serverName) Then
                MessageBoxEx.ShowErrorMessage(MessageFactory.GetString("ERR_NO_ARCHIVE_SERVER", "Cannot find archive server"))
                Me.Close()
                Exit Sub
            End If
        End If


        ' First close any existing connection
        If connection <> 0 Then
            DbArchive.Logoff(connection)
            DbArchive.Disconnect(connection)
            connection = 0
        End If

        ' With no server name the configuration dialog runs first, and it may make its own
        ' connection and logon.
        If serverName = String.Empty Then
            ShowConfig()
        End If

        ' Connect to archive database.

        Dim loginFailReason As Integer = 0
        Try
            connection = DbArchive.Connect(serverName, serverPort)
            ' Without DbLogin the user logs on to the archive in LoginForm, which sets logonSID.
            If Not UseDbLogin() Then
                If LoginForm.ShowDialog() = DialogResult.OK Then
                    UpdateAddButtonStatus()
                    LoadFromServer()
                End If
                Exit Sub
            End If
            ' The SID is read again from the session, so it is current after a change of user.
            dbLoginSID = m_dblilogon.GetSID


            Dim sid As Integer = DbArchive.DbCSSIDLogon(connection, dbLoginSID, loginFailReason)
            ' ValidLoginStatus shows the reason for a rejected logon; on success the session
            ' number is stored and the list loaded, and on failure the grid is rebuilt from
            ' whatever entries DbArchive already holds.
            If ValidLoginStatus(loginFailReason) Then
                logonSID = CType(sid, UInt32)
                If connection <> 0 Then

                    UpdateAddButtonStatus()
                    LoadFromServer()

                End If

            Else
                ' fall back
                Me.UpdateDisplayFromDLL()
            End If
        Catch ex As Exception
            ' Any exception from connecting or logging on is shown as a message, and the form
            ' stays open.
            MessageBoxEx.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reconnects to the known server without a fresh lookup, unless no server name is known.
    ''' </summary>
    Private Sub LoadData()
        LoadData(False)
    End Sub

    ''' <summary>
    ''' Shows the warning that matches a failed logon and returns False. Any other code, including
    ''' None (0) and values outside the enum, counts as success.
    ''' </summary>
    Private Function ValidLoginStatus(ByVal failReason As Integer) As Boolean
        If failReason = LoginFailReasonType.Invalid_UserName Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_InvalidUserNamePassword"))
            Return False
        ElseIf failReason = LoginFailReasonType.Max_Users_LoggedOn Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_LimitedConnection"))
            Return False
        ElseIf failReason = LoginFailReasonType.No_Logon_List Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_NoDbArchiveAvailable"))
            Return False
        ElseIf failReason = LoginFailReasonType.No_User_Data Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_NoDbArchiveUserData"))
            Return False
        ElseIf failReason = LoginFailReasonType.Invalid_Access_Level Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_InvalidAccessLevel"))
            Return False
        ElseIf failReason = LoginFailReasonType.Invalid_Args Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_InvalidArguments"))
            Return False
        ElseIf failReason = LoginFailReasonType.Comms_Error Then
            MessageBoxEx.ShowWarningMessage(MessageFactory.GetString("UserLogin_CommonicationsError"))
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Needs an open connection. A curBLOB of 0 adds a new entry and any other value updates that
    ''' type number; the edit boxes are cleared only on success, and the button is disabled either
    ''' way until the text changes again.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim result As String
        If connection = 0 Then
            MsgBox(MessageFactory.GetString("ErrorCanNotConnect"))
            Exit Sub
        End If

        Dim Mime As String = MimeTextBox.Text
        ' Converts to the form the server expects, the reverse of the conversion in
        ' UpdateDisplayFromDLL.
        Mime = System.Text.Encoding.Default.GetString(System.Text.Encoding.UTF8.GetBytes(Mime))
        ' Every dot is removed, not just a leading one: ".tar.gz" is sent as "targz".
        Dim extension As String = Replace(ExtensionTextBox.Text, ".", "")
        extension = System.Text.Encoding.Default.GetString(System.Text.Encoding.UTF8.GetBytes(extension))
        ' The type number is kept as text before a successful update resets curBLOB to 0, so
        ' ActiveRow can still find the edited row after the reload; after an add it is "0".
        Dim editedBLOB As String = curBLOB
        If curBLOB = 0 Then
            result = DbArchive.AddBLOBMimeType(connection, Mime, extension)
            If result <> "OK" Then
                MsgBox(Trim(result), MsgBoxStyle.OkOnly, MessageFactory.GetString("ErrorAdd"))
            Else
                ExtensionTextBox.Text = String.Empty
                MimeTextBox.Text = String.Empty
            End If
            AddButton.Enabled = False
        Else
            result = DbArchive.UpdateBLOBMimeType(connection, curBLOB, Mime, extension)
            If result <> "OK" Then
                MsgBox(Trim(result), MsgBoxStyle.OkOnly, MessageFactory.GetString("ErrorUpdate"))

            Else
                ExtensionTextBox.Text = String.Empty
                MimeTextBox.Text = String.Empty
                curBLOB = 0
            End If
            AddButton.Enabled = False
        End If
        LoadFromServer()
        ' After an update the row with the same type number is activated. After an add (editedBLOB
        ' "0") the row with matching extension and MIME text is chosen.
        ActiveRow(editedBLOB, Mime, extension)
    End Sub

    ''' <summary>
    ''' Enabled only with an open connection, a nonzero archive logon and text in both boxes. The
    ''' caption shows Add for a new entry and Update when a row is loaded.
    ''' </summary>
    Private Sub UpdateAddButtonStatus()
        Dim enable As Boolean = True
        If connection = 0 Then enable = False
        If logonSID = 0 Then enable = False
        If ExtensionTextBox.Text = String.Empty Then enable = False
        If MimeTextBox.Text = String.Empty Then enable = False
        AddButton.Enabled = enable
        If curBLOB = 0 Then
            AddButton.Text = MessageFactory.GetString("Add")
        Else
            AddButton.Text = MessageFactory.GetString("Update")
        End If
    End Sub

    ''' <summary>
    ''' Row index -1 is skipped. The row's type number is kept and edit mode is left, so the new
    ''' Hidden value is committed at once and AfterCellUpdate can send it.
    ''' </summary>
    Private Sub BMSGrid_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles BMSGrid.CellChange
        If e.Cell.Row.Index <> -1 Then
            m_LastEditedType = e.Cell.Row.Cells("TypeNo").Value.ToString
            BMSGrid.PerformAction(UltraGridAction.ExitEditMode)
        End If
    End Sub


    Private Sub BMSGrid_AfterCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles BMSGrid.AfterCellUpdate
        'get the value of the cell with the value True/False
        'update hidden value to Blobtype manager
        If e.Cell.Row.Index <> -1 Then
            If Not e.Cell.Row.Cells("TypeNo").Value.Equals(DBNull.Value) Then
                Dim result As String = DbArchive.HideBLOBMimeType(connection, UInt32.Parse(e.Cell.Row.Cells("TypeNo").Value), CInt(e.Cell.Value))
                If result <> "OK" Then
                    MsgBox(result)
                End If

                ' The reload rebuilds the grid, so the edited row is found again by the type
                ' number saved in BMSGrid_CellChange. When hidden entries are not listed and the
                ' row was just hidden, no row matches and none is activated.
                LoadFromServer()

                Dim rowIndex As Integer = getLastEditedRow(m_LastEditedType)
                If Me.BMSGrid.Rows.Count > rowIndex Then
                    Me.BMSGrid.ActiveRow = Me.BMSGrid.Rows(rowIndex)
                    ' Passing the Hidden cell of the reactivated row makes the click handler
                    ' reload that row into the edit boxes.
                    BMSGrid_ClickCell(sender, New Infragistics.Win.UltraWinGrid.ClickCellEventArgs(Me.BMSGrid.ActiveRow.Cells("Hidden")))
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the row count, an index past the end, when no row matches, so no row is activated.
    ''' </summary>
    Private Function getLastEditedRow(ByVal TypeNo As String) As Integer
        For Each row As UltraGridRow In BMSGrid.Rows
            ' TypeNo cells hold strings, so this matches only when the text is equal, for example
            ' "12" and "12".
            If row.Cells("TypeNo").Value.Equals(TypeNo) Then
                Return row.Index
            End If
        Next
        Return BMSGrid.Rows.Count
    End Function

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Restores the saved window state; a missing value gives 0, which is
            ' FormWindowState.Normal.
            Me.WindowState = CType(SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "State", 0), FormWindowState)
            ' Set the click action and make the columns read-only
            Me.BMSGrid.DisplayLayout.Override.CellClickAction = CellClickAction.Edit
            Me.BMSGrid.DisplayLayout.Bands(0).Columns("TypeNo").CellActivation = Activation.NoEdit
            Me.BMSGrid.DisplayLayout.Bands(0).Columns("Extension").CellActivation = Activation.NoEdit

            Me.BMSGrid.DisplayLayout.Bands(0).Columns("MimeType").CellActivation = Activation.NoEdit
            UIFactory.SetLocalization()
            UIFactory.Instance.AddForm(Me)
        Catch ex As Exception
            ' Any failure here, including a missing grid column, is reported as an unsupported
            ' culture.
            MsgBox("Application doesn't support " + System.Threading.Thread.CurrentThread.CurrentCulture.DisplayName)
        End Try
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the loaded row is dropped and the boxes are cleared. The
    ''' button is refreshed only when its caption is not already Add.
    ''' </summary>
    Private Sub BMSGrid_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles BMSGrid.AfterSortChange
        curBLOB = 0
        MimeTextBox.Text = String.Empty
        ExtensionTextBox.Text = String.Empty
        If Me.AddButton.Text <> MessageFactory.GetString("Add") Then
            UpdateAddButtonStatus()
        End If

    End Sub

    ''' <summary>
    ''' Row index -1 clears the edit state. For a data row each box is filled only when its cell is
    ''' not DBNull, so a null cell leaves the box's earlier text in place; a TypeNo switches the
    ''' button to Update.
    ''' </summary>
    Private Sub BMSGrid_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BMSGrid.ClickCell
        If e.Cell.Row.Index <> -1 Then
            If Not e.Cell.Row.Cells("MimeType").Value.Equals(DBNull.Value) Then
                MimeTextBox.Text = e.Cell.Row.Cells("MimeType").Value.ToString()
            End If

            If Not e.Cell.Row.Cells("Extension").Value.Equals(DBNull.Value) Then
                ExtensionTextBox.Text = e.Cell.Row.Cells("Extension").Value.ToString()

            End If
            If Not e.Cell.Row.Cells("TypeNo").Value.Equals(DBNull.Value) Then
                curBLOB = UInt32.Parse(e.Cell.Row.Cells("TypeNo").Value)
            End If
            UpdateAddButtonStatus()
        Else

            curBLOB = 0
            MimeTextBox.Text = ""
            ExtensionTextBox.Text = ""
            UpdateAddButtonStatus()

        End If
    End Sub

    ''' <summary>
    ''' Styling runs right after the controls are built. Any error it throws is shown as a message
    ''' and the form is still created; the favicon setting is left alone.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            ApplyStyling("BLOBTypeManager.skin", False)
        Catch ex As Exception
            MsgBox("An error occur when initialize BLOBType Manager application" + Environment.NewLine + ex.ToString)
        End Try
    End Sub
#Region "Authentication process"

    '______________________________________________________________________________________________________________
    '- Function  : DbLIAuthenticationProcess  -
    '______________________________________________________________________________________________________________
    Public Function DbLIAuthenticationProcess() As Boolean
        ' Connects to the DbLogin server named in the machine registry (localhost and port 32000
        ' when unset) and then grants a session. Any failure returns False and shows the text left
        ' in strActivities, so the caller closes the form.
        Dim bResult As Boolean = False
        Dim strServer As String
        Dim strPort As String
        Dim strActivities As String = ""
        Dim bReturn As Boolean
        strServer = SyriRia.RegEdit.GetSetting("HKEY_LOCAL_MACHINE\Software\ElviRa\DbLogin", "ServerName", "localhost")
        strPort = SyriRia.RegEdit.GetSetting("HKEY_LOCAL_MACHINE\Software\ElviRa\DbLogin", "ServerPort", "32000")
        ' The wait cursor covers only the connect call, and it is turned off again whether or not
        ' the connect succeeds.
        WaitCursorEnabled(True)
        bResult = m_dblilogon.Connect(strServer, strPort, 1539UI, 1073742593UI, strActivities)
        WaitCursorEnabled(False)

        If bResult = False Then
            ErrorAlert("DbLogin Authenticate", strActivities)
            Return False
        End If
        ' A refused session shows a message only when strActivities holds text; the method returns
        ' False either way.
        bReturn = m_dblilogon.GrantSession("", "", Nothing, True, strActivities)
        If bReturn = False Then
            If strActivities <> "" Then
                ErrorAlert("DbLogin Authenticate", strActivities)
            End If
            Return False
        End If
        ' The session ID is stored for the later DbCSSIDLogon calls that log on to the archive.
        dbLoginSID = m_dblilogon.GetSID
        Return True
    End Function

    '______________________________________________________________________________________________________________
    '- Function  : ErrorAlert  -
    'Description: Show error message
    '______________________________________________________________________________________________________________
    Public Sub ErrorAlert(ByVal Title As String, ByVal msg1 As String, ByVal msg2 As String)
        'Message Box (Error or Information)
        Dim str As String
        ' The two message parts are shown on separate lines.
        str = msg1 + vbCrLf + msg2
        MessageBox.Show(str, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub ErrorAlert(ByVal Title As String, ByVal msg1 As String)
        MessageBox.Show(msg1, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    '______________________________________________________________________________________________________________
    '- Function  : WaitCursorEnabled  -
    '______________________________________________________________________________________________________________
    Public Sub WaitCursorEnabled(ByVal enabled As Boolean)
        If enabled Then
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
        End If
    End Sub


    ''' <summary>
    ''' The setting is read on every call, and it defaults to "1". Only the exact text "1" enables
    ''' DbLogin; any other value, such as "0" or "true", turns it off.
    ''' </summary>
    Public Function UseDbLogin() As Boolean
        Dim bUseDbLogin As Boolean
        Dim strUseDbLogin As String
        strUseDbLogin = SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\Settings", "DbLogin", "1")
        bUseDbLogin = False
        If strUseDbLogin = "1" Then bUseDbLogin = True
        Return bUseDbLogin
    End Function
#End Region

    Private Sub MimeTextBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MimeTextBox.ValueChanged
        'Enabled edit if empty
        If ExtensionTextBox.Text = String.Empty And MimeTextBox.Text = String.Empty Then
            curBLOB = 0
        End If
        UpdateAddButtonStatus()
    End Sub

    Private Sub ExtensionTextBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtensionTextBox.ValueChanged
        'Enabled edit if empty
        If ExtensionTextBox.Text = String.Empty And MimeTextBox.Text = String.Empty Then
            curBLOB = 0
        End If
        UpdateAddButtonStatus()
    End Sub

    ''' <summary>
    ''' Up and Down move the active row themselves and suppress the grid's own handling of the key.
    ''' The newly active row is then loaded into the edit boxes, as a click on its Hidden cell would
    ''' do.
    ''' </summary>
    Private Sub BMSGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BMSGrid.KeyDown
        If e.KeyCode = Keys.Down Then
            BMSGrid.PerformAction(UltraGridAction.NextRow)
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Up Then
            BMSGrid.PerformAction(UltraGridAction.PrevRow)
            e.SuppressKeyPress = True
        End If
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) AndAlso Me.BMSGrid.ActiveRow IsNot Nothing Then
            BMSGrid_ClickCell(sender, New Infragistics.Win.UltraWinGrid.ClickCellEventArgs(Me.BMSGrid.ActiveRow.Cells("Hidden")))
        End If
    End Sub

    ''' <summary>
    ''' The parameter curBLOB hides the field of the same name, so the field is not changed here. A
    ''' nonzero value activates the row whose first cell equals it; 0 activates, among rows whose
    ''' Extension and MimeType cells equal the given text, the one with the highest type number.
    ''' </summary>
    Public Sub ActiveRow(ByVal curBLOB As Integer, ByVal mime As String, ByVal extension As String)
        Dim row As Integer = 0
        If curBLOB <> 0 Then
            For row = 0 To Me.BMSGrid.Rows.Count - 1
                If curBLOB = BMSGrid.Rows(row).Cells(0).Value Then
                    BMSGrid.Rows(row).Activated = True
                    Exit For
                End If
            Next
        Else
            For row = 0 To Me.BMSGrid.Rows.Count - 1
                If extension = BMSGrid.Rows(row).Cells(2).Value And mime = BMSGrid.Rows(row).Cells(3).Value Then
                    ' Rows are scanned in grid order and a match is activated only if its number
                    ' is higher than the best so far; for example, matches numbered 5 and then 9
                    ' activate 5 and then 9, so 9 ends up active.
                    If curBLOB < Int32.Parse(BMSGrid.Rows(row).Cells(0).Value) Then
                        curBLOB = Int32.Parse(BMSGrid.Rows(row).Cells(0).Value)
                        BMSGrid.Rows(row).Activated = True
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows the DbLogin logon dialog for the current user in the running language. A result of 0
    ''' shows the returned text as an error, 1 means cancelled, -1 shows any text and closes the
    ''' form, and any other value counts as success and reconnects to the archive.
    ''' </summary>
    Private Sub LogbackInSelection()
        ' pop up the login screen
        Dim strUserName As String = ""
        Dim iFailReasonCode As Integer
        Dim iLoginType As Integer = 0
        Dim iResult As Integer
        Dim ipAddress As String = SyriRia.RegEdit.GetSetting("HKEY_LOCAL_MACHINE\Software\ElviRa\DbLogin", "ServerName", "localhost")
        Dim port As String = SyriRia.RegEdit.GetSetting("HKEY_LOCAL_MACHINE\Software\ElviRa\DbLogin", "ServerPort", "32000")
        Me.UpdateStatus(MessageFactory.GetString("Authenticate_On") + " " + ipAddress + ":" + port)
        m_dblilogon.CurrLanguage = m_runningLanguage
        ' strUserName returns message text on failure, and it is shown in the error boxes below.
        iResult = m_dblilogon.DbLIManualInterventionLogon(m_dblilogon.GetUserName(), Nothing, iFailReasonCode, iLoginType, strUserName)
        If iResult = 0 Then
            ' Error situation
            MessageBoxEx.ShowErrorMessage(strUserName, MessageFactory.GetString("Authenticate_DbLogin_Title"))
        ElseIf iResult = 1 Then ' cancelled
            UpdateStatus(MessageFactory.GetString("NoChange"))
        ElseIf iResult = -1 Then
            ' Fatal error
            If strUserName <> "" Then
                MessageBoxEx.ShowErrorMessage(strUserName, "DbLogin Authenticate")
            End If
            Me.Close()
        Else
            m_username = m_dblilogon.GetUserName
            ' Reconnects to the known server without a fresh lookup, logging on with the new
            ' user's SID.
            LoadData()
        End If
    End Sub

    ''' <summary>
    ''' Environment and language changes are always enabled. Password change is disabled for guest
    ''' users and for the two login types that have no personal password step.
    ''' </summary>
    Private Sub AfterChangeUser()
        TmrMenu.Tools("menuChangeEnvironment").SharedProps.Enabled = True
        If (m_dblilogon.IsGuestUser Or m_dblilogon.DefaultLoginType = DbLoginLib.Session.LoginTypes.DBP_GLOBAL_PASSWORD Or _
            m_dblilogon.DefaultLoginType = DbLoginLib.Session.LoginTypes.DBP_SELF_NO_USER_INTERRUPTION) Then
            TmrMenu.Tools("menuChangePassword").SharedProps.Enabled = False
        Else
            TmrMenu.Tools("menuChangePassword").SharedProps.Enabled = True
        End If

        TmrMenu.Tools("menuChangeLanguage").SharedProps.Enabled = True

    End Sub

    ''' <summary>
    ''' Panel 1 holds status messages and panel 0 the environment name; changeLanguage reads panel 1
    ''' back to decide whether to keep a message.
    ''' </summary>
    Private Sub UpdateStatus(ByVal strmsg As String)
        sbBLOBTypeManager.Panels(1).Text = strmsg
    End Sub

    Protected Overrides Sub LoadFormState()
        ' With no saved values the window opens at 300, 228 with size 799 by 546. Mono centres a
        ' CenterScreen form after Load, away from the place read here, so the place is set manually.
        Me.StartPosition = FormStartPosition.Manual
        Me.Left = SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Left", 300)
        Me.Top = SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Top", 228)
        Me.Height = SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Height", 546)
        Me.Width = SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Width", 799)
        Me.WindowState = CType(SyriRia.RegEdit.GetSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "State", 0), FormWindowState)
    End Sub


    ''' <summary>
    ''' Position and size are saved only in the Normal state, so closing while maximized or
    ''' minimized keeps the last normal bounds. The state itself is always saved, as an integer.
    ''' </summary>
    Protected Overrides Sub SaveFormState()
        If Me.WindowState = FormWindowState.Normal Then
            SyriRia.RegEdit.SaveSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Left", Me.Left)
            SyriRia.RegEdit.SaveSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Top", Me.Top)
            SyriRia.RegEdit.SaveSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Height", Me.Height)
            SyriRia.RegEdit.SaveSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "Width", Me.Width)
        End If
        SyriRia.RegEdit.SaveSetting("HKEY_CURRENT_USER\Software\ElviRa\BLOBTypeManager\MainForm", "State", CInt(Me.WindowState))
    End Sub


End Class
