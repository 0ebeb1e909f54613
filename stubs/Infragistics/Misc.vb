' Stand-in for the Infragistics WinForms control suite (Infragistics.Win.Misc, UltraWinEditors and
' UltraWinStatusBar): buttons, labels, panels, editors and the status bar as plain Windows Forms
' controls, with only the members this program uses.
Imports Infragistics.Win

Namespace Infragistics.Win.Misc
    Public Class UltraButton
        Inherits Button
    End Class

    Public Class UltraLabel
        Inherits Label
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraPanel
        Inherits Panel

        ''' <summary>
        ''' Any style but None gives the plain single-line border, so Solid, Dotted and Etched all
        ''' draw alike here and all read back as Solid, while Infragistics draws each of them in its
        ''' own way.
        ''' </summary>
        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, UIElementBorderStyle.None, UIElementBorderStyle.Solid)
            End Get
            Set(ByVal value As UIElementBorderStyle)
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>Lays its children out by their docking; the grid-bag settings are accepted and kept aside.</summary>
    Public Class UltraGridBagLayoutPanel
        Inherits Panel
        Implements ISupportInitialize

        ''' <summary>
        ''' The constraint here and the preferred size below are dropped, so children sit by their
        ''' Dock and position alone; the Infragistics panel arranges them by these grid-bag
        ''' settings.
        ''' </summary>
        Public Sub SetGridBagConstraint(ByVal control As Control, ByVal constraint As Layout.GridBagConstraint)
        End Sub

        Public Sub SetPreferredSize(ByVal control As Control, ByVal size As Size)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinEditors
    ''' <summary>A text box that raises ValueChanged whenever its text changes.</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Public Property AlwaysInEditMode As Boolean

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraPictureBox
        Inherits PictureBox

        Public Property BorderShadowColor As Color

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinStatusBar
    Public Enum PanelSizingMode
        [Default]
        Spring
    End Enum

    Public Class UltraStatusPanel
        Friend ReadOnly Label As New ToolStripStatusLabel With {.TextAlign = ContentAlignment.MiddleLeft}

        Public Property Text As String
            Get
                Return Label.Text
            End Get
            Set(ByVal value As String)
                Label.Text = value
            End Set
        End Property

        Public Property SizingMode As PanelSizingMode
            Get
                Return If(Label.Spring, PanelSizingMode.Spring, PanelSizingMode.Default)
            End Get
            Set(ByVal value As PanelSizingMode)
                Label.Spring = value = PanelSizingMode.Spring
            End Set
        End Property
    End Class

    Public Class UltraStatusBar
        Inherits StatusStrip

        Public ReadOnly Property Panels As New PanelsCollection(Me)
    End Class

    ''' <summary>The status bar's panels; each one added shows as a label on the bar.</summary>
    Public Class PanelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraStatusPanel)

        Private ReadOnly m_bar As UltraStatusBar

        Public Sub New(ByVal bar As UltraStatusBar)
            m_bar = bar
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraStatusPanel)
            MyBase.InsertItem(index, item)
            m_bar.Items.Insert(index, item.Label)
        End Sub

        Public Sub AddRange(ByVal panels() As UltraStatusPanel)
            For Each panel As UltraStatusPanel In panels
                Add(panel)
            Next
        End Sub
    End Class
End Namespace
