' Stand-in for the Infragistics WinForms control suite (Infragistics.Win.UltraWinToolbars): the toolbars
' manager builds a real menu bar from the main menu bar's tools, finds a tool by its key, and raises
' ToolClick with that key; only the members this program uses are here.
Imports Infragistics.Shared

Namespace Infragistics.Win.UltraWinToolbars
    Public Enum DockedPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum RuntimeCustomizationOptions
        None
    End Enum

    Public Enum GrabHandleStyle
        [Default]
        Hidden
    End Enum

    Public Enum ToolDisplayStyle
        [Default]
        TextOnlyAlways
    End Enum

    Public Class ToolAppearances
        Public Property Appearance As Appearance
    End Class

    ''' <summary>What all menu items of one key share; Enabled and Visible reach each of those items.</summary>
    Public Class SharedProps
        Friend ReadOnly Items As New List(Of ToolStripMenuItem)
        Private m_enabled As Boolean = True
        Private m_visible As Boolean = True

        Public Property Caption As String
        Public Property CustomizerCaption As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Shortcut As Shortcut
        Public ReadOnly Property AppearancesSmall As New ToolAppearances

        Public Property Enabled As Boolean
            Get
                Return m_enabled
            End Get
            Set(ByVal value As Boolean)
                m_enabled = value
                Items.ForEach(Sub(item) item.Enabled = value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Items.ForEach(Sub(item) item.Visible = value)
            End Set
        End Property
    End Class

    Public MustInherit Class ToolBase
        Public ReadOnly Property Key As String
        Public ReadOnly Property SharedPropsInternal As New SharedProps

        Protected Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return SharedPropsInternal
            End Get
        End Property
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase

        Private m_checked As Boolean

        ''' <summary>
        ''' The option set key is dropped, so checking one state button leaves the others of its set
        ''' checked; in Infragistics an option set keeps at most one of its buttons checked.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal optionSetKey As String)
            MyBase.New(key)
        End Sub

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(ByVal value As Boolean)
                m_checked = value
                SharedProps.Items.ForEach(Sub(item) item.Checked = value)
            End Set
        End Property
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase

        Public ReadOnly Property Tools As New KeyedList(Of ToolBase)(Function(tool) tool.Key)

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class UltraToolbar
        Public ReadOnly Property Key As String
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property IsMainMenuBar As Boolean
        Public Property Text As String
        Public ReadOnly Property NonInheritedTools As New KeyedList(Of ToolBase)(Function(tool) tool.Key)

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class ToolbarSettings
        Public Property AllowCustomize As DefaultableBoolean
        Public Property AllowHiding As DefaultableBoolean
        Public Property GrabHandleStyle As GrabHandleStyle
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Tool As ToolBase

        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub
    End Class

    Public Delegate Sub ToolClickEventHandler(ByVal sender As Object, ByVal e As ToolClickEventArgs)

    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)

        Public Event ToolClick As ToolClickEventHandler

        Public Property AlwaysShowMenusExpanded As DefaultableBoolean
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property LockToolbars As Boolean
        Public Property RuntimeCustomizationOptions As RuntimeCustomizationOptions
        Public Property ShowQuickCustomizeButton As Boolean
        Public ReadOnly Property Toolbars As New List(Of UltraToolbar)
        Public ReadOnly Property ToolbarSettings As New ToolbarSettings
        ''' <summary>The root tools, found by key; each holds the shared properties of its key.</summary>
        Public ReadOnly Property Tools As New KeyedList(Of ToolBase)(Function(tool) tool.Key)

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Builds the menu bar in the top dock area, or else in the container it docks within.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim strip As New MenuStrip With {.Dock = DockStyle.Top}
            ' Only toolbars marked as the main menu bar give items, and all of them share one
            ' strip; other toolbars show nothing here, whereas Infragistics docks each toolbar as
            ' its own bar.
            For Each bar As UltraToolbar In Toolbars.FindAll(Function(b) b.IsMainMenuBar)
                For Each tool As ToolBase In bar.NonInheritedTools
                    strip.Items.Add(MenuItemFor(tool.Key))
                Next
            Next
            Dim area As UltraToolbarsDockArea = DockAreas.Find(Function(a) a.DockedPosition = DockedPosition.Top)
            Dim host As Control = If(area, DockWithinContainer)
            host.Controls.Add(strip)
            If area IsNot Nothing Then area.Height = strip.PreferredSize.Height
            Dim form As Form = TryCast(DockWithinContainer, Form)
            If form IsNot Nothing Then form.MainMenuStrip = strip
        End Sub

        Private Function MenuItemFor(ByVal key As String) As ToolStripMenuItem
            Dim tool As ToolBase = Tools(key)
            Dim props As SharedProps = tool.SharedProps
            Dim item As New ToolStripMenuItem(props.Caption) With {.Enabled = props.Enabled, .Visible = props.Visible}
            ' The image is set whatever DisplayStyle holds, so a TextOnlyAlways tool still shows
            ' its small image here, unlike Infragistics, which shows text alone for it.
            If props.AppearancesSmall.Appearance IsNot Nothing Then item.Image = TryCast(props.AppearancesSmall.Appearance.Image, Image)
            item.ShortcutKeys = CType(props.Shortcut, Keys)
            props.Items.Add(item)
            Dim popup As PopupMenuTool = TryCast(tool, PopupMenuTool)
            If popup IsNot Nothing Then
                For Each child As ToolBase In popup.Tools
                    item.DropDownItems.Add(MenuItemFor(child.Key))
                Next
            Else
                AddHandler item.Click, Sub() PerformToolClick(key)
            End If
            Return item
        End Function

        ''' <summary>Does what a click on the enabled tool of this key does: a state button flips
        ''' Checked first, then ToolClick is raised.</summary>
        Public Sub PerformToolClick(ByVal key As String)
            Dim tool As ToolBase = Tools(key)
            If Not tool.SharedProps.Enabled Then Return
            Dim stateButton As StateButtonTool = TryCast(tool, StateButtonTool)
            If stateButton IsNot Nothing Then stateButton.Checked = Not stateButton.Checked
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub
    End Class

    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private m_position As DockedPosition
        Private m_manager As UltraToolbarsManager

        Public Property DockedPosition As DockedPosition
            Get
                Return m_position
            End Get
            Set(ByVal value As DockedPosition)
                m_position = value
                Dock = CType([Enum].Parse(GetType(DockStyle), value.ToString()), DockStyle)
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return m_manager
            End Get
            Set(ByVal value As UltraToolbarsManager)
                m_manager = value
                value.DockAreas.Add(Me)
            End Set
        End Property
    End Class
End Namespace
