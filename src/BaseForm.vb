' Builds a form that applies the UI localization, reads style values from the current user's
' registry and sets the window icon at construction, then calls overridable hooks when the form
' loads and closes.
Imports System.IO
Imports ZALBEREN.Globalization
Imports Microsoft.Win32
Imports System.Configuration

Public Class BaseForm
	Public Sub New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		Try
			UIFactory.SetLocalization()
            ' If the StyleRegistryPath app setting is missing, CreateSubKey throws and the catch
            ' below skips the remaining steps, including the icon.
            Dim styleRegistryKey As RegistryKey = Registry.CurrentUser.CreateSubKey(ConfigurationManager.AppSettings("StyleRegistryPath"))
            ' Appending String.Empty turns a missing registry value into an empty string.
            Dim vsStylePath As String = CStr(styleRegistryKey.GetValue("StylePath") & String.Empty)
            Dim vsStyle As String = CStr(styleRegistryKey.GetValue("Style") & String.Empty)
            styleRegistryKey.Close()
            vsStylePath = Path.Combine(vsStylePath, vsStyle)
            Me.Icon = My.Resources.V1_Document_Archiving_Icon
        Catch ex As Exception
			'the Style and Icon might not load in the designer.
		End Try
	End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Called after base handling, so Load event handlers run before the state is restored.
        LoadFormState()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Saved before FormClosing handlers run, so state is saved even if a handler cancels the
        ' close.
        SaveFormState()
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overridable Sub SaveFormState()

    End Sub
    Protected Overridable Sub LoadFormState()

    End Sub

End Class
