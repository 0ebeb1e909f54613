' Shows a login dialog that checks the entered credentials with DbArchive.Logon and, on success,
' hands the user name, password and session id to MainForm. Load prefills the user name from the
' saved setting, or from the Windows account when none is saved, and the TextChanged handler keeps
' OK disabled until both boxes have text. OK closes the form with DialogResult.OK only when Logon
' returns a nonzero session id, while Cancel clears the shared credentials and closes with Cancel.
' The constructor loads a logo from a style folder named in the registry, then registers the form
' with UIFactory.
Imports ZALBEREN.Globalization

Public Class LoginForm
    Inherits BaseForm

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Dim logonResult As UInteger
        Dim failReason As Integer

Try
    MainForm.userName = UsernameTextBox.text.Trim

    MainForm.password = PasswordTextBox.Text.Trim ' Case sensitive; empty when there is no password
    ' A zero result means the logon was rejected, and the form stays open. Any nonzero value is
    ' kept as the session id.
    logonResult = DbArchive.Logon(MainForm.connection, UsernameTextBox.text.Trim, PasswordTextBox.Text.Trim, failReason)
    If logonResult = 0 Then
        MsgBox(MessageFactory.GetString("ErrorLogin"))
        Exit Sub
    End If
    ' The user name is saved only after a successful logon, so the next Load offers the last
    ' accepted name.
    SaveSetting("DbConsole", "Server", "Username", UsernameTextBox.text.Trim)
    MainForm.logonSID = logonResult
    DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
Catch ex As Exception
    MsgBox(MessageFactory.GetString("ErrorLogin"))
    ' Clearing both boxes fires TextChanged, which disables OK again.
    UsernameTextBox.Text = String.Empty
    PasswordTextBox.Text = String.Empty
End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Try
            MainForm.userName = String.Empty
            MainForm.password = String.Empty
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged, UsernameTextBox.TextChanged
        ' Runs on user name and password edits; OK starts disabled in the designer.
        If UsernameTextBox.Text = String.Empty Or PasswordTextBox.Text = String.Empty Then
            OK.Enabled = False
        Else
            OK.Enabled = True
        End If

    End Sub

    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelVersion.Text = MessageFactory.GetString("Version") & " " & Application.ProductVersion
        Dim userName As String = GetSetting("DbConsole", "Server", "Username", String.Empty)
        If String.IsNullOrEmpty(userName) Then
            UsernameTextBox.Text = Security.Principal.WindowsIdentity.GetCurrent.Name.ToString
        Else
            UsernameTextBox.Text = userName
        End If

    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Any failure here leaves the logo empty; the form is still registered with UIFactory.
        Try
            'Show the branch logo from the current style folder
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(System.Configuration.ConfigurationManager.AppSettings("StyleRegistryPath"))
            ' Concatenating with String.Empty turns a missing registry value (Nothing) into a
            ' string.
            Dim stylePath As String = key.GetValue("StylePath") & String.Empty
            Dim style As String = key.GetValue("Style") & String.Empty
            key.Close()
            stylePath = System.IO.Path.Combine(stylePath, style)
            Dim logoName As String = System.Configuration.ConfigurationManager.AppSettings("BranchLogo")
            Dim logobitmap As New System.Drawing.Bitmap(System.IO.Path.Combine(stylePath, logoName))
            Me.picLogo.Image = logobitmap
        Catch ex As Exception

        End Try
        UIFactory.Instance.AddForm(Me)
    End Sub
End Class
