' Stand-in for the maker's DbLogin sign-in library (DbLoginLib), which can't be had: a plain sign-in
' that grants the current OS user a session, takes its environments from DbLoginEnvironments.ini
' beside the program, and offers the dialogs that MainForm opens. Passwords are not checked.
Imports System.Globalization
Imports System.IO

Namespace DbLoginLib.Util
    Public Delegate Sub ChangeEnvironment(ByVal envName As String)
    Public Delegate Sub ChangeLanguage(ByVal languageName As String)
    Public Delegate Sub UpdateStatus(ByVal message As String)
End Namespace

Namespace DbLoginLib
    ''' <summary>The stand-in's settings file: name=archive server,port,language lines and Startup=name.</summary>
    Friend Module Environments
        Private ReadOnly Settings As Dictionary(Of String, String) = Load()

        Private Function Load() As Dictionary(Of String, String)
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DbLoginEnvironments.ini"))
                Dim pos As Integer = line.IndexOf("="c)
                If pos > 0 AndAlso Not line.StartsWith(";") Then values(line.Substring(0, pos).Trim()) = line.Substring(pos + 1).Trim()
            Next
            Return values
        End Function

        Friend Function Startup() As String
            Return Settings("Startup")
        End Function

        Friend Function Names() As String()
            Return Settings.Keys.Where(Function(name) name <> "Startup").ToArray()
        End Function

        ''' <summary>Part 0 is the archive server, 1 its port, 2 the language; "" for an unknown environment.</summary>
        Friend Function Part(ByVal environment As String, ByVal index As Integer) As String
            If String.IsNullOrEmpty(environment) OrElse Not Names().Contains(environment, StringComparer.OrdinalIgnoreCase) Then Return ""
            Return Settings(environment).Split(","c)(index).Trim()
        End Function
    End Module

    Public Class Session
        Public Enum LoginTypes
            DBP_USER_PASSWORD
            DBP_GLOBAL_PASSWORD
            DBP_SELF_NO_USER_INTERRUPTION
        End Enum

        Private m_userName As String = ""
        Private m_sid As String = ""

        Public updateStatus As Util.UpdateStatus

        Public Property CurrLanguage As String
        Public ReadOnly Property IsGuestUser As Boolean = False
        Public ReadOnly Property DefaultLoginType As LoginTypes = LoginTypes.DBP_USER_PASSWORD

        Private Sub Report(ByVal message As String)
            If updateStatus IsNot Nothing Then updateStatus(message)
        End Sub

        Private Sub Grant(ByVal userName As String)
            m_userName = userName
            m_sid = Guid.NewGuid().ToString("N")
            Report("DbLogin session granted to " & userName)
        End Sub

        Public Function Connect(ByVal server As String, ByVal port As String, ByVal application As UInteger, ByVal activities As UInteger, ByRef message As String) As Boolean
            Report("DbLogin connected to " & server & ":" & port)
            Return True
        End Function

        Public Function GrantSession(ByVal userName As String, ByVal password As String, ByVal owner As Object, ByVal useCurrentUser As Boolean, ByRef message As String) As Boolean
            Grant(If(userName = "", Environment.UserName, userName))
            Return True
        End Function

        Public Sub EndSession()
            m_sid = ""
            Report("DbLogin session ended")
        End Sub

        Public Function GetSID() As String
            Return m_sid
        End Function

        Public Function GetUserName() As String
            Return m_userName
        End Function

        Public Function GetStartupEnvironment() As String
            Return Startup()
        End Function

        Public Function GetCurDefaultEnv() As String
            Return Startup()
        End Function

        Public Function GetCurLanguage(ByVal environment As String) As String
            Return Part(environment, 2)
        End Function

        ''' <summary>Asks for a user and a password: 1 when cancelled, 0 with the reason in result when
        ''' the name is empty, else 2 with a new session for that user.</summary>
        Public Function DbLIManualInterventionLogon(ByVal userName As String, ByVal owner As Object, ByRef failReason As Integer, ByRef loginType As Integer, ByRef result As String) As Integer
            Dim user As New TextBox With {.Text = userName}
            Using dialog As New StandInDialog("DbLogin")
                dialog.AddRow("User", user)
                dialog.AddRow("Password", New TextBox With {.UseSystemPasswordChar = True})
                If dialog.ShowDialog() <> DialogResult.OK Then Return 1
            End Using
            If user.Text.Trim() = "" Then
                failReason = 1
                result = "A user name is required."
                Return 0
            End If
            Grant(user.Text.Trim())
            result = m_userName
            Return 2
        End Function
    End Class

    ''' <summary>The stand-in's dialogs: rows of a caption and a control, then OK and Cancel; OK closes
    ''' the dialog with DialogResult OK only when Accept agrees.</summary>
    Public Class StandInDialog
        Inherits Form

        Private ReadOnly m_rows As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill}

        Public Sub New(ByVal title As String)
            Text = title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            MinimizeBox = False
            MaximizeBox = False
            Dim ok As New Button With {.Text = "OK"}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            AddHandler ok.Click, Sub() If Accept() Then DialogResult = DialogResult.OK
            Dim buttons As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            Controls.Add(m_rows)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Friend Sub AddRow(ByVal caption As String, ByVal control As Control)
            control.Width = 220
            m_rows.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
            m_rows.Controls.Add(control)
        End Sub

        Protected Overridable Function Accept() As Boolean
            Return True
        End Function
    End Class

    Public Class frmChangeEnvironment
        Inherits StandInDialog

        Private ReadOnly m_list As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

        Public changeEnvironment As Util.ChangeEnvironment

        Public Sub New(ByVal parameters As Hashtable)
            MyBase.New("Change Environment")
            m_list.Items.AddRange(Names())
            m_list.SelectedItem = parameters("CurrEnv")
            AddRow("User", New Label With {.Text = CStr(parameters("UserName"))})
            AddRow("Environment", m_list)
        End Sub

        Protected Overrides Function Accept() As Boolean
            If m_list.SelectedItem Is Nothing Then Return False
            changeEnvironment(CStr(m_list.SelectedItem))
            Return True
        End Function
    End Class

    Public Class frmChangeLanguage
        Inherits StandInDialog

        Private ReadOnly m_list As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "NativeName"}

        Public changeLanguage As Util.ChangeLanguage

        ''' <summary>LanguageList holds culture names separated by semicolons.</summary>
        Public Sub New(ByVal parameters As Hashtable)
            MyBase.New("Change Language")
            For Each name As String In CStr(parameters("LanguageList")).Split(";"c)
                Dim culture As New CultureInfo(name.Trim())
                m_list.Items.Add(culture)
                If culture.Name = CStr(parameters("CurrLanguage")) Then m_list.SelectedItem = culture
            Next
            AddRow("User", New Label With {.Text = CStr(parameters("UserName"))})
            AddRow("Language", m_list)
        End Sub

        Protected Overrides Function Accept() As Boolean
            If m_list.SelectedItem Is Nothing Then Return False
            changeLanguage(CType(m_list.SelectedItem, CultureInfo).Name)
            Return True
        End Function
    End Class

    Public Class frmChangePassword
        Inherits StandInDialog

        Private ReadOnly m_new As New TextBox With {.UseSystemPasswordChar = True}
        Private ReadOnly m_again As New TextBox With {.UseSystemPasswordChar = True}

        Public Sub New(ByVal parameters As Hashtable)
            MyBase.New("Change Password")
            AddRow("User", New Label With {.Text = CStr(parameters("UserName"))})
            AddRow("Old password", New TextBox With {.UseSystemPasswordChar = True})
            AddRow("New password", m_new)
            AddRow("New password again", m_again)
        End Sub

        Protected Overrides Function Accept() As Boolean
            If m_new.Text <> "" AndAlso m_new.Text = m_again.Text Then Return True
            MessageBox.Show("The new password is empty or the two do not match.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Function
    End Class

    Public Class frmCurrentStatus
        Inherits StandInDialog

        Public Sub New(ByVal parameters As Hashtable)
            MyBase.New("Current Status")
            For Each row As String() In {({"User", "UserName"}), ({"Environment", "CurEnvName"}), ({"Default environment", "DefaultEnvName"}), ({"Language", "CurrLanguage"}), ({"Default language", "DefaultLanguage"})}
                AddRow(row(0), New Label With {.Text = CStr(parameters(row(1))), .AutoSize = True})
            Next
        End Sub
    End Class
End Namespace
