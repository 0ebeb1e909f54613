' About dialog: the constructor loads a logo from a style folder named in the current user's
' registry and registers the form with the UI factory. On load, it fills the title, product,
' version, company and description, taking the localized text from the globalization factories.
Imports System.IO
Imports Infragistics.Win.Misc
Imports Microsoft.Win32

Public Class AboutBox


#Region " Constructors & Destructors "
    ''' <summary> 
    ''' Creates a new instance of the class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Any failure below leaves the logo blank, but the dialog is still registered and opens.
        Try
            Dim MyBranchLogo As Bitmap
            Dim ImageFile As String
            Dim ImagePath As String

            Dim SRegKey As RegistryKey
            ' CreateSubKey opens the key or creates it when absent, so a missing key gives empty
            ' values instead of Nothing.
            SRegKey = Registry.CurrentUser.CreateSubKey(System.Configuration.ConfigurationManager.AppSettings("StyleRegistryPath"))

            ' Appending String.Empty turns a missing registry value into an empty string.
            ImagePath = CStr(SRegKey.GetValue("StylePath") & String.Empty)
            Dim DefaultStyle As String
            DefaultStyle = CStr(SRegKey.GetValue("Style") & String.Empty)
            SRegKey.Close()
            ImagePath = Path.Combine(ImagePath, DefaultStyle)
            ImageFile = System.Configuration.ConfigurationManager.AppSettings("BranchLogo")

            ' The logo path is StylePath, Style, BranchLogo joined; for example "C:\Styles",
            ' "Blue" and "logo.png" give "C:\Styles\Blue\logo.png".
            MyBranchLogo = New Bitmap(Path.Combine(ImagePath, ImageFile))
            picLogo.Image = MyBranchLogo

        Catch ex As Exception

        End Try
        ZALBEREN.Globalization.UIFactory.Instance.AddForm(Me)


    End Sub
#End Region

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        If My.Application.Info.Title <> String.Empty Then
            applicationTitle = My.Application.Info.Title
        Else
            ' Used only when the assembly has no title.
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        ' The title replaces any {0} in the localized format.
        Me.Text = String.Format(ZALBEREN.Globalization.UIFactory.GetString("AboutBox.Text"), applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = ZALBEREN.Globalization.MessageFactory.GetString("Version") & " " & System.Windows.Forms.Application.ProductVersion
        LabelCompanyName.Text = My.Application.Info.CompanyName
        TextBoxDescription.Text = ZALBEREN.Globalization.UIFactory.GetString("AboutBox.TextBoxDescription.Text")
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
