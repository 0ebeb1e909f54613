' Stand-in for the maker's settings helper SyriRia, which can't be had: settings kept under a full
' registry key path, and the archive server of a DbLogin environment, from the DbLogin stand-in's
' settings file.
Imports Microsoft.Win32

Namespace SyriRia
    Public Class RegEdit
        ''' <summary>The value under a path that starts HKEY_CURRENT_USER or HKEY_LOCAL_MACHINE; the
        ''' default when the key or the value is missing.</summary>
        Public Shared Function GetSetting(ByVal keyPath As String, ByVal name As String, ByVal defaultValue As Object) As Object
            Using key As RegistryKey = OpenKey(keyPath, False)
                Return If(key Is Nothing, defaultValue, key.GetValue(name, defaultValue))
            End Using
        End Function

        Public Shared Sub SaveSetting(ByVal keyPath As String, ByVal name As String, ByVal value As Object)
            Using key As RegistryKey = OpenKey(keyPath, True)
                key.SetValue(name, value)
            End Using
        End Sub

        Private Shared Function OpenKey(ByVal keyPath As String, ByVal create As Boolean) As RegistryKey
            Dim pos As Integer = keyPath.IndexOf("\"c)
            Dim hive As RegistryKey = If(keyPath.Substring(0, pos) = "HKEY_LOCAL_MACHINE", Registry.LocalMachine, Registry.CurrentUser)
            Return If(create, hive.CreateSubKey(keyPath.Substring(pos + 1)), hive.OpenSubKey(keyPath.Substring(pos + 1)))
        End Function
    End Class

    Public Class DbLoginIf
        ''' <summary>The environment's server of that service, with its port; an empty environment is the
        ''' startup one, and an unknown one gives "".</summary>
        Public Shared Function FindServer(ByVal environment As String, ByVal service As String, ByVal access As String, ByRef port As Integer) As String
            If String.IsNullOrEmpty(environment) Then environment = DbLoginLib.Environments.Startup()
            Dim server As String = DbLoginLib.Environments.Part(environment, 0)
            If server <> "" Then port = CInt(DbLoginLib.Environments.Part(environment, 1))
            Return server
        End Function
    End Class
End Namespace
