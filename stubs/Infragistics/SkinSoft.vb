' Stand-in for the SkinSoft VisualStyler skin engine, which no registry serves: a plain skinning
' renderer that changes nothing on screen. No licence is made for it.
Namespace SkinSoft.VisualStyler
    Public Enum TargetControls
        None
        All
    End Enum

    Public Class VisualStyler
        Public Property License As Licensing.VisualStylerLicense
        Public Property TargetControls As TargetControls

        Public Sub LoadVisualStyle(ByVal fileName As String)
        End Sub
    End Class
End Namespace

Namespace SkinSoft.VisualStyler.Licensing
    Public Class VisualStylerLicense
    End Class
End Namespace
