' Stand-in for the Infragistics WinForms control suite (Infragistics.Win.UltraWinGrid and
' UltraWinDataSource): the grid is a DataGridView that takes its band and columns from the designer,
' binds a data source, and raises the grid events this program handles; only the members this program
' uses are here.
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinDataSource

Namespace Infragistics.Win.UltraWinDataSource
    Public Class UltraDataColumn
        Public ReadOnly Property Key As String
        Public Property DataType As Type = GetType(String)

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class UltraDataBand
        Public ReadOnly Property Columns As New KeyedList(Of UltraDataColumn)(Function(column) column.Key)
    End Class

    Public Class UltraDataSource
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property Band As New UltraDataBand

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>An empty table with the band's columns, for a grid to bind.</summary>
        Friend Function ToTable() As DataTable
            ' The table is built afresh with no rows and no link back to this source, so rows or
            ' columns the source gains after binding never reach the grid, unlike Infragistics,
            ' where a grid bound to an UltraDataSource follows its rows and bands.
            Dim table As New DataTable(Site?.Name)
            For Each column As UltraDataColumn In Band.Columns
                table.Columns.Add(column.Key, column.DataType)
            Next
            Return table
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinGrid
    Public Enum Activation
        AllowEdit
        NoEdit
    End Enum

    Public Enum CellClickAction
        [Default]
        Edit
        EditAndSelectText
    End Enum

    Public Enum ColumnAutoSizeMode
        [Default]
        AllRowsInBand
    End Enum

    Public Enum GroupByMode
        [Default]
        Value
        Text
    End Enum

    Public Enum SortIndicator
        None
        Ascending
        Descending
    End Enum

    Public Enum AutoFitStyle
        None
        ResizeAllColumns
    End Enum

    Public Enum AllowColMoving
        [Default]
        NotAllowed
    End Enum

    Public Enum AllowColSwapping
        [Default]
        NotAllowed
    End Enum

    Public Enum FilterClearButtonLocation
        [Default]
        Cell
    End Enum

    Public Enum FilterUIType
        [Default]
        FilterRow
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortMulti
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum ViewStyleBand
        [Default]
        OutlookGroupBy
    End Enum

    Public Enum UltraGridAction
        NextRow
        PrevRow
        ExitEditMode
    End Enum

    Public Class HeaderBase
        Public Property Caption As String
        Public Property VisiblePosition As Integer
        Public Property FixOnRight As DefaultableBoolean
    End Class

    Public Class UltraGridColumn
        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As New HeaderBase
        Public Property AutoCompleteMode As AutoCompleteMode
        Public Property AutoSizeMode As ColumnAutoSizeMode
        Public Property CellClickAction As CellClickAction
        Public Property GroupByMode As GroupByMode
        Public Property Width As Integer
        Public Property CellActivation As Activation
        Public Property SortIndicator As SortIndicator

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        ''' <summary>
        ''' The index, value list, sort index and hidden arguments are ignored, and the sort
        ''' indicator is stored but never applied, so a designer column marked hidden still shows
        ''' and none is sorted at load, unlike Infragistics, which hides and sorts such columns.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal index As Integer, ByVal valueList As Object, ByVal sortIndex As Integer, ByVal sortIndicator As SortIndicator, ByVal hidden As Boolean)
            Me.New(key)
            Me.SortIndicator = sortIndicator
        End Sub
    End Class

    Public Class UltraGridBand
        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As New HeaderBase
        Public ReadOnly Property Columns As New KeyedList(Of UltraGridColumn)(Function(column) column.Key)

        ''' <summary>
        ''' The parent index is ignored, so bands are never linked into a hierarchy as Infragistics
        ''' links child bands.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal parentIndex As Integer)
            Me.Key = key
        End Sub
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property PromptAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
    End Class

    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property TemplateAddRowAppearance As Appearance
        Public Property AllowColMoving As AllowColMoving
        Public Property AllowColSwapping As AllowColSwapping
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property FilterClearButtonLocation As FilterClearButtonLocation
        Public Property FilterUIType As FilterUIType
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property WrapHeaderText As DefaultableBoolean
    End Class

    Public Class UltraGridLayout
        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property Bands As New List(Of UltraGridBand)

        ''' <summary>Where the designer puts its bands: the same list as Bands.</summary>
        Public ReadOnly Property BandsSerializer As List(Of UltraGridBand)
            Get
                Return Bands
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly m_cell As DataGridViewCell

        Public ReadOnly Property Row As UltraGridRow

        Friend Sub New(ByVal row As UltraGridRow, ByVal cell As DataGridViewCell)
            Me.Row = row
            m_cell = cell
        End Sub

        Public Property Value As Object
            Get
                Return m_cell.Value
            End Get
            Set(ByVal value As Object)
                m_cell.Value = value
            End Set
        End Property
    End Class

    Public Class UltraGridRow
        Private ReadOnly m_grid As UltraGrid
        Private ReadOnly m_row As DataGridViewRow

        Friend Sub New(ByVal grid As UltraGrid, ByVal row As DataGridViewRow)
            m_grid = grid
            m_row = row
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return m_row.Index
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal key As String) As UltraGridCell
            Get
                Return New UltraGridCell(Me, m_row.Cells(key))
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal index As Integer) As UltraGridCell
            Get
                Return New UltraGridCell(Me, m_row.Cells(index))
            End Get
        End Property

        ''' <summary>True for the grid's active row; setting it makes this row active.</summary>
        Public Property Activated As Boolean
            Get
                Return m_grid.CurrentRow Is m_row
            End Get
            Set(ByVal value As Boolean)
                If value Then m_grid.CurrentCell = m_row.Cells(If(m_grid.CurrentCell?.ColumnIndex, 0))
            End Set
        End Property
    End Class

    Public Class RowsCollection
        Implements IEnumerable

        Private ReadOnly m_grid As UltraGrid

        Friend Sub New(ByVal grid As UltraGrid)
            m_grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_grid.BaseRows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                ' Each read wraps the row in a new UltraGridRow, and each Cells read makes a new
                ' UltraGridCell, so two reads of one row are not the same object, unlike
                ' Infragistics, which keeps one object per row; compare rows by Index.
                Return New UltraGridRow(m_grid, m_grid.BaseRows(index))
            End Get
        End Property

        Public Iterator Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            For index As Integer = 0 To Count - 1
                Yield Item(index)
            Next
        End Function
    End Class

    Public Class CellEventArgs
        Inherits EventArgs

        Public ReadOnly Property Cell As UltraGridCell

        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
    End Class

    Public Class ClickCellEventArgs
        Inherits CellEventArgs

        Public Sub New(ByVal cell As UltraGridCell)
            MyBase.New(cell)
        End Sub
    End Class

    Public Class BandEventArgs
        Inherits EventArgs

        Public ReadOnly Property Band As UltraGridBand

        Public Sub New(ByVal band As UltraGridBand)
            Me.Band = band
        End Sub
    End Class

    Public Delegate Sub CellEventHandler(ByVal sender As Object, ByVal e As CellEventArgs)
    Public Delegate Sub ClickCellEventHandler(ByVal sender As Object, ByVal e As ClickCellEventArgs)
    Public Delegate Sub BandEventHandler(ByVal sender As Object, ByVal e As BandEventArgs)

    ''' <summary>A DataGridView that shows the designer's band: its captions, and its NoEdit columns
    ''' read-only. A click on a cell raises ClickCell, a cell that starts to change CellChange, a
    ''' committed change AfterCellUpdate, and a sort by header click AfterSortChange.</summary>
    Public Class UltraGrid
        Inherits DataGridView

        Private m_dataSource As Object

        Public ReadOnly Property DisplayLayout As New UltraGridLayout

        Public Event ClickCell As ClickCellEventHandler
        Public Event CellChange As CellEventHandler
        Public Event AfterCellUpdate As CellEventHandler
        Public Event AfterSortChange As BandEventHandler

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            MultiSelect = False
            RowHeadersVisible = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End Sub

        ''' <summary>An UltraDataSource binds as an empty table of its band's columns.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(ByVal value As Object)
                m_dataSource = value
                Dim source As UltraDataSource = TryCast(value, UltraDataSource)
                MyBase.DataSource = If(source Is Nothing, value, source.ToTable())
            End Set
        End Property

        Public Shadows ReadOnly Property Rows As New RowsCollection(Me)

        Friend ReadOnly Property BaseRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return If(CurrentRow Is Nothing, Nothing, New UltraGridRow(Me, CurrentRow))
            End Get
            Set(ByVal value As UltraGridRow)
                ' A Nothing value throws here, while Infragistics takes Nothing to leave the grid
                ' with no active row.
                value.Activated = True
            End Set
        End Property

        Public Sub PerformAction(ByVal action As UltraGridAction)
            Select Case action
                Case UltraGridAction.NextRow
                    If CurrentRow IsNot Nothing AndAlso CurrentRow.Index < BaseRows.Count - 1 Then Rows(CurrentRow.Index + 1).Activated = True
                Case UltraGridAction.PrevRow
                    If CurrentRow IsNot Nothing AndAlso CurrentRow.Index > 0 Then Rows(CurrentRow.Index - 1).Activated = True
                Case UltraGridAction.ExitEditMode
                    CommitEdit(DataGridViewDataErrorContexts.Commit)
                    EndEdit()
            End Select
        End Sub

        Private Function CellOf(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As UltraGridCell
            Dim row As New UltraGridRow(Me, BaseRows(rowIndex))
            Return row.Cells(columnIndex)
        End Function

        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            ' Only each designer column's caption and NoEdit setting, and the active row's
            ' colours, carry over to the DataGridView; other layout and override settings, such as
            ' Width, VisiblePosition, the GroupByBox and the filter row, have no effect here,
            ' unlike Infragistics.
            For Each band As UltraGridBand In DisplayLayout.Bands
                For Each column As UltraGridColumn In band.Columns
                    Dim shown As DataGridViewColumn = Columns(column.Key)
                    If shown Is Nothing Then Continue For
                    If column.Header.Caption IsNot Nothing Then shown.HeaderText = column.Header.Caption
                    shown.ReadOnly = column.CellActivation = Activation.NoEdit
                Next
            Next
            Dim active As Appearance = DisplayLayout.Override.ActiveRowAppearance
            If active IsNot Nothing Then
                DefaultCellStyle.SelectionBackColor = active.BackColor
                DefaultCellStyle.SelectionForeColor = active.ForeColor
            End If
        End Sub

        Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent ClickCell(Me, New ClickCellEventArgs(CellOf(e.RowIndex, e.ColumnIndex)))
        End Sub

        ''' <summary>A check box ticked or unticked is a cell that starts to change.</summary>
        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            ' Only a check box cell raises CellChange here, while Infragistics also raises it for
            ' each change to a cell's text during editing.
            If e.RowIndex >= 0 AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell AndAlso Not CurrentCell.ReadOnly Then RaiseEvent CellChange(Me, New CellEventArgs(CellOf(e.RowIndex, e.ColumnIndex)))
        End Sub

        ''' <summary>AfterCellUpdate comes once the grid has finished the commit, so that its handler may
        ''' bind new data.</summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex < 0 Then Return
            Dim cell As UltraGridCell = CellOf(e.RowIndex, e.ColumnIndex)
            ' The event is posted to run after this method returns, while Infragistics raises
            ' AfterCellUpdate as soon as the cell's value is committed.
            BeginInvoke(New MethodInvoker(Sub() RaiseEvent AfterCellUpdate(Me, New CellEventArgs(cell))))
        End Sub

        ''' <summary>A key that a KeyDown handler has handled is not handled again.</summary>
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            Return e.Handled OrElse MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnSorted(ByVal e As EventArgs)
            MyBase.OnSorted(e)
            ' The args carry the first band, or Nothing when the designer added none, not
            ' necessarily the band that was sorted.
            RaiseEvent AfterSortChange(Me, New BandEventArgs(DisplayLayout.Bands.FirstOrDefault()))
        End Sub
    End Class
End Namespace
