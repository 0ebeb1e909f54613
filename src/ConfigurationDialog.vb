' Lets the user edit the archive server name and port, which are stored per user under application
' "DbConsole", section "Server" through GetSetting and SaveSetting. Load fills both edits from
' those settings, with port 31417 as the default, localizes the captions and sets the OK button's
' state. Each key release re-checks whether both fields are filled and enables OK only then. OK
' requires a digits-only port, records in the "Change" value whether the entries differ from what
' was stored, saves both values and closes, while Cancel closes without saving. F1 or F2 opens
' help topic "10".
Imports System.Drawing.Printing
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.VisualBasic.FileIO
Imports ZALBEREN.Globalization
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.ComponentModel

Public Class ConfigurationDialog
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UIFactory.Instance.AddForm(Me)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If IsPortValid(Me.ServerPortEdit.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' The old values are read before they are overwritten below, so this comparison must
            ' come first; with 31417 stored, an entry of " 31417 " is trimmed and gives "False".
            If (Me.ServerNameEdit.Text.Trim = GetSetting("DbConsole", "Server", "Name", String.Empty)) And (Me.ServerPortEdit.Text.Trim = GetSetting("DbConsole", "Server", "Port", "31417")) Then
                SaveSetting("DbConsole", "Server", "Change", "False")
            Else
                SaveSetting("DbConsole", "Server", "Change", "True")
            End If
            SaveSetting("DbConsole", "Server", "Name", Me.ServerNameEdit.Text.Trim)
            SaveSetting("DbConsole", "Server", "Port", Me.ServerPortEdit.Text.Trim)
            Me.Close()
        Else
            ' The dialog stays open and DialogResult is left as it was.
            Me.errorProvider.SetError(Me.ServerPortEdit, MessageFactory.GetString("ErrorMsg_Invalid_Format"))
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ConfigurationDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ServerNameEdit.Text = GetSetting("DbConsole", "Server", "Name", String.Empty)
        Me.ServerPortEdit.Text = GetSetting("DbConsole", "Server", "Port", "31417")
        ' Error icons are set on load, so an empty stored name is flagged before the user types
        ' anything.
        If Not String.IsNullOrEmpty(Me.ServerNameEdit.Text) Then
            Me.errorProvider.SetError(Me.ServerNameEdit, String.Empty)
        Else
            Me.errorProvider.SetError(Me.ServerNameEdit, MessageFactory.GetString("ErrorMsg_Required_Field"))
        End If

        If Not String.IsNullOrEmpty(Me.ServerPortEdit.Text) Then
            Me.errorProvider.SetError(Me.ServerPortEdit, String.Empty)
        Else
            Me.errorProvider.SetError(Me.ServerPortEdit, MessageFactory.GetString("ErrorMsg_Required_Field"))
        End If

        Me.Text = MessageFactory.GetString("ConfigurationDialog_Title")
        gbDbArchiveConnection.Text = MessageFactory.GetString("ConfigurationDialog_gbDbArchiveConnection")
        lbSevername.Text = MessageFactory.GetString("ConfigurationDialog_lbSevername")
        lbServerPort.Text = MessageFactory.GetString("ConfigurationDialog_lbServerPort")
        OK_Button.Text = MessageFactory.GetString("ConfigurationDialog_OKButton")
        Cancel_Button.Text = MessageFactory.GetString("ConfigurationDialog_CancelButton")

        UpdateControlsAfterVerify()
    End Sub

    Private Sub ServerPortEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ServerPortEdit.KeyPress
        ' This only filters typed characters; pasted text is not filtered here, which is why OK
        ' checks the port again with IsPortValid.
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub ServerNameEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ServerNameEdit.Validating
        If Not String.IsNullOrEmpty(Me.ServerNameEdit.Text) Then
            Me.errorProvider.SetError(Me.ServerNameEdit, String.Empty)
        Else
            Me.errorProvider.SetError(Me.ServerNameEdit, MessageFactory.GetString("ErrorMsg_Required_Field"))
        End If
    End Sub

    ''' <summary>
    ''' Neither Validating handler sets e.Cancel, so focus can still leave an empty field.
    ''' </summary>
    Private Sub ServerPortEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ServerPortEdit.Validating
        If Not String.IsNullOrEmpty(Me.ServerPortEdit.Text) Then
            Me.errorProvider.SetError(Me.ServerPortEdit, String.Empty)
        Else
            Me.errorProvider.SetError(Me.ServerPortEdit, MessageFactory.GetString("ErrorMsg_Required_Field"))
        End If
    End Sub
    Private Function IsPortValid(ByVal number As String) As Boolean
        ' Any non-empty run of ASCII digits passes, so "8080" and "99999" are accepted while "80
        ' 80" and "-1" are rejected.
        Dim numregex As New Regex("^[0-9]+$")
        If Not String.IsNullOrEmpty(number) And numregex.IsMatch(number) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ServerNameEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ServerNameEdit.KeyUp
        Me.UpdateControlsAfterVerify()
    End Sub

    Private Sub ServerPortEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ServerPortEdit.KeyUp
        Me.UpdateControlsAfterVerify()
    End Sub

    Private Sub UpdateControlsAfterVerify()
        ' The text is not trimmed here, so a name made only of spaces enables OK, and the trimmed
        ' empty name is then saved.
        If Not String.IsNullOrEmpty(Me.ServerNameEdit.Text) And Not String.IsNullOrEmpty(Me.ServerPortEdit.Text) Then
            Me.OK_Button.Enabled = True
        Else
            Me.OK_Button.Enabled = False
        End If
    End Sub

    Private Sub ConfigurationDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Both keys open the same help topic, and the key's name ("F1" or "F2") is passed as the
        ' context string.
        If e.KeyCode = Windows.Forms.Keys.F1 Or e.KeyCode = Windows.Forms.Keys.F2 Then
            Dim contextString As String = e.KeyCode.ToString
            HelpFile.GetHelp(Me, "10", String.Empty, contextString)
            e.Handled = True
        End If
    End Sub
End Class
