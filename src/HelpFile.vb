' Opens a compiled HTML help file at a given topic, with the file taken from a fixed folder under
' the common program files directory and chosen by the pressed key.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

Public Class HelpFile

    Public shared Sub GetHelp(ByVal ctrlParent As System.Windows.Forms.Control, ByVal topic As String, ByVal helpname As String, ByVal key As String)

        Dim commonFilesPath As String
        commonFilesPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
        Dim helpFolder As String
        ' The folder keeps its trailing backslash, so the file name is appended below by plain
        ' concatenation.
        helpFolder = System.IO.Path.Combine(commonFilesPath, "ElviRa Shared\" & "Help\")

        ' F1 and mniHelp force elvira.chm and F2 forces helpfile.chm; any other key keeps the
        ' helpname passed in.
        Select Case key
            Case "F1", "mniHelp"
                helpname = "elvira"
            Case "F2"
                helpname = "helpfile"
        End Select

        Dim helpPath As String
        ' Key F2 yields ...\Help\helpfile.chm, and an unlisted key with helpname "x" yields
        ' ...\Help\x.chm.
        helpPath = helpFolder & helpname & ".chm"

        Try
            ' Any exception from ShowHelp is caught and dropped, so the caller gets no sign of
            ' failure.
            System.Windows.Forms.Help.ShowHelp(ctrlParent, helpPath, System.Windows.Forms.HelpNavigator.TopicId, topic)
        Catch
        End Try
    End Sub

End Class
