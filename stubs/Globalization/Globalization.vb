' Stand-in for the maker's globalization library, ZALBEREN.Globalization (MainForm imports it also as
' COA.Globalization). The texts are the program's own: its Strings resources, read through
' ResourceManager for the culture last applied.
Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.CompilerServices
Imports System.Threading

Namespace ZALBEREN.Globalization
    Friend Module Texts
        Private ReadOnly Managers As New Dictionary(Of Assembly, ResourceManager)

        ''' <summary>The program's text for the key in that culture, or Nothing when it has none.</summary>
        Friend Function Lookup(ByVal program As Assembly, ByVal key As String, ByVal culture As CultureInfo) As String
            Dim manager As ResourceManager = Nothing
            SyncLock Managers
                If Not Managers.TryGetValue(program, manager) Then
                    manager = New ResourceManager(program.GetName().Name & ".Strings", program)
                    Managers.Add(program, manager)
                End If
            End SyncLock
            Return manager.GetString(key, If(culture, Thread.CurrentThread.CurrentUICulture))
        End Function
    End Module

    Public Class MessageFactory
        Private Shared m_culture As CultureInfo

        Public Shared ReadOnly Property Instance As New MessageFactory

        Public Sub ApplyCulture(ByVal culture As CultureInfo)
            m_culture = culture
        End Sub

        ''' <summary>The text for the key, else the key itself.</summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetString(ByVal key As String) As String
            Return If(Lookup(Assembly.GetCallingAssembly(), key, m_culture), key)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetString(ByVal key As String, ByVal defaultValue As String) As String
            Return If(Lookup(Assembly.GetCallingAssembly(), key, m_culture), defaultValue)
        End Function
    End Class

    ''' <summary>Gives each form it keeps the texts of the culture last applied: the key of a form's
    ''' caption is FormName.Text, that of a control FormName.ControlName.Text.</summary>
    Public Class UIFactory
        Private Shared m_culture As CultureInfo
        Private ReadOnly m_forms As New List(Of Form)

        Public Shared ReadOnly Property Instance As New UIFactory

        Public Shared Sub SetLocalization()
            If m_culture IsNot Nothing Then Thread.CurrentThread.CurrentUICulture = m_culture
        End Sub

        Public Sub AddForm(ByVal form As Form)
            m_forms.Add(form)
            ApplyTexts(form, form.Name, form)
        End Sub

        Public Sub ApplyCulture(ByVal culture As CultureInfo)
            m_culture = culture
            SetLocalization()
            m_forms.RemoveAll(Function(form) form.IsDisposed)
            For Each form As Form In m_forms
                ApplyTexts(form, form.Name, form)
            Next
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetString(ByVal key As String) As String
            Return If(Lookup(Assembly.GetCallingAssembly(), key, m_culture), key)
        End Function

        Private Shared Sub ApplyTexts(ByVal control As Control, ByVal key As String, ByVal form As Form)
            Dim text As String = Lookup(form.GetType().Assembly, key & ".Text", m_culture)
            If text IsNot Nothing Then control.Text = text
            For Each child As Control In control.Controls
                ApplyTexts(child, form.Name & "." & child.Name, form)
            Next
        End Sub
    End Class
End Namespace

Namespace COA.Infrastructure.Common.MessageBoxEx
    ''' <summary>Stand-in for the maker's message box helper: plain message boxes with the error and
    ''' warning icons.</summary>
    Public Class MessageBoxEx
        Public Shared Sub ShowErrorMessage(ByVal text As String)
            ShowErrorMessage(text, Application.ProductName)
        End Sub

        Public Shared Sub ShowErrorMessage(ByVal text As String, ByVal title As String)
            MessageBox.Show(text, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Shared Sub ShowWarningMessage(ByVal text As String)
            MessageBox.Show(text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub
    End Class
End Namespace
