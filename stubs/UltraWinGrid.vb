' Stand-in for the control library's grid that the forms are written against: only the members
' they call, on Windows Forms' DataGridView. Appearance, border, scroll and mask settings are kept
' but have no effect.

Namespace Infragistics.Win.UltraWinGrid

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
        RowSelect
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

    Public Enum RowSelectorHeaderStyle
        [Default]
        SeparateElement
    End Enum

    Public Enum ColumnStyle
        [Default]
        DropDownValidate
        DropDownList
    End Enum

    Public Enum ButtonDisplayStyle
        [Default]
        Always
    End Enum

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public ReadOnly Property Layout As UltraGridLayout
        Friend Sub New(ByVal layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As UltraGridRow
        Friend Sub New(ByVal row As UltraGridRow)
            Me.Row = row
        End Sub
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Cell As UltraGridCell
        Friend Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
    End Class

    ''' <summary>
    ''' Shows a bound DataTable. Binding raises InitializeLayout, then InitializeRow for each row;
    ''' editing a cell raises CellChange as its text or choice changes, before it is committed.
    ''' </summary>
    Public Class UltraGrid
        Inherits DataGridView

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event CellChange As EventHandler(Of CellEventArgs)

        Public ReadOnly Property DisplayLayout As UltraGridLayout

        Public Sub New()
            DisplayLayout = New UltraGridLayout(Me)
            AllowUserToAddRows = False
            EditWatcher.Watch(Me, Sub() RaiseCellChange(CurrentCell.RowIndex, CurrentCell.ColumnIndex))
        End Sub

        Public Shadows Property DataSource As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(ByVal value As Object)
                MyBase.DataSource = value
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
                ' InitializeRow is raised only here, once for each row when a data source is set.
                ' Unlike Infragistics, where a later change to a row's values raises it again,
                ' this stub never raises it again.
                For Each row As DataGridViewRow In Rows
                    RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(New UltraGridRow(Me, row.Index)))
                Next
                ' Row selectors and the cell click action are read only when a data source is set,
                ' so later changes to Override do nothing in this stub. Infragistics applies these
                ' layout settings as they change.
                RowHeadersVisible = DisplayLayout.Override.RowSelectors <> DefaultableBoolean.False
                If DisplayLayout.Override.CellClickAction = CellClickAction.RowSelect Then
                    SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    [ReadOnly] = True
                Else
                    EditMode = DataGridViewEditMode.EditOnEnter
                End If
            End Set
        End Property

        ''' <summary>The cell that shows a column's value with the editor, or with the column's own.</summary>
        Friend Shared Function MakeCell(ByVal column As DataGridViewColumn, ByVal editor As EmbeddableEditorBase) As DataGridViewCell
            Dim cell As DataGridViewCell
            If editor IsNot Nothing Then
                cell = editor.CreateCell()
            ElseIf column.Tag IsNot Nothing Then
                cell = New ValueListCell(DirectCast(column.Tag, IValueList))
            Else
                cell = New DataGridViewTextBoxCell
            End If
            cell.Tag = editor
            Return cell
        End Function

        Friend Sub RaiseCellChange(ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            RaiseEvent CellChange(Me, New CellEventArgs(New UltraGridRow(Me, rowIndex).Cells(Columns(columnIndex).Name)))
        End Sub

        ''' <summary>
        ''' Headers never sort in this stub, whatever HeaderClickAction is set to. In Infragistics,
        ''' a SortMulti header click action lets header clicks sort the rows.
        ''' </summary>
        Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnAdded(e)
            ' Sorting would rebuild the rows and lose their editors.
            e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
        End Sub

        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            Dim template As UltraGridRowEditTemplate = DisplayLayout.Bands(0).RowEditTemplate
            If template IsNot Nothing AndAlso e.RowIndex >= 0 Then template.Open(New UltraGridRow(Me, e.RowIndex))
        End Sub
    End Class

    ''' <summary>
    ''' Calls back, where asked, while a cell of a grid is edited, as its text or choice changes; a
    ''' choice or a click on a check box is then committed at once, and a value the cell cannot
    ''' take is refused.
    ''' </summary>
    Friend Class EditWatcher
        Private ReadOnly grid As DataGridView
        Private ReadOnly changed As Action
        ' The text of the cell being edited when the last change was called back.
        Private text As String

        Friend Shared Sub Watch(ByVal grid As DataGridView, ByVal changed As Action)
            Dim watcher As New EditWatcher(grid, changed)
        End Sub

        Private Sub New(ByVal grid As DataGridView, ByVal changed As Action)
            Me.grid = grid
            Me.changed = changed
            AddHandler grid.CellBeginEdit, Sub() text = Convert.ToString(grid.CurrentCell.FormattedValue)
            AddHandler grid.EditingControlShowing, AddressOf EditingControlShowing
            AddHandler grid.CellContentClick, AddressOf CellContentClick
            AddHandler grid.DataError, AddressOf DataError
        End Sub

        ' A value that the cell's data type cannot take is refused: the old value stays.
        Private Sub DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            grid.CancelEdit()
        End Sub

        Private Sub EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
            RemoveHandler e.Control.TextChanged, AddressOf EditingTextChanged
            AddHandler e.Control.TextChanged, AddressOf EditingTextChanged
            Dim combo As ComboBox = TryCast(e.Control, ComboBox)
            If combo Is Nothing Then Return
            RemoveHandler combo.SelectedIndexChanged, AddressOf EditingTextChanged
            AddHandler combo.SelectedIndexChanged, AddressOf EditingTextChanged
        End Sub

        Private Sub EditingTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If grid.IsCurrentCellInEditMode AndAlso DirectCast(sender, Control).Text <> text Then
                text = DirectCast(sender, Control).Text
                changed?.Invoke()
                If TypeOf sender Is ComboBox Then grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ' A check box has no editing control: its click is the change.
        Private Sub CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If TypeOf grid.CurrentCell Is DataGridViewCheckBoxCell AndAlso grid.IsCurrentCellInEditMode Then
                changed?.Invoke()
                grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub
    End Class

    Public Class UltraGridLayout
        Private ReadOnly band As UltraGridBand

        Friend Sub New(ByVal grid As UltraGrid)
            band = New UltraGridBand(grid)
        End Sub

        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public ReadOnly Property Override As New UltraGridOverride
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle

        ''' <summary>The grid shows one band, band 0.</summary>
        Public ReadOnly Property Bands(ByVal index As Integer) As UltraGridBand
            Get
                ' Any index but 0 throws in this stub. In Infragistics, Bands holds one band for
                ' each level of hierarchical data.
                If index <> 0 Then Throw New ArgumentOutOfRangeException("index")
                Return band
            End Get
        End Property
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As New Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectorHeaderStyle As RowSelectorHeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    Public Class UltraGridBand
        Private ReadOnly grid As UltraGrid
        Private template As UltraGridRowEditTemplate

        Friend Sub New(ByVal grid As UltraGrid)
            Me.grid = grid
        End Sub

        Public ReadOnly Property Columns(ByVal key As String) As UltraGridColumn
            Get
                Return New UltraGridColumn(grid.Columns(key))
            End Get
        End Property

        Public Property RowEditTemplate As UltraGridRowEditTemplate
            Get
                Return template
            End Get
            Set(ByVal value As UltraGridRowEditTemplate)
                template = value
                If value IsNot Nothing Then value.Grid = grid
            End Set
        End Property
    End Class

    Public Class UltraGridColumn
        Friend ReadOnly Column As DataGridViewColumn

        Friend Sub New(ByVal column As DataGridViewColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return Column.Name
            End Get
        End Property

        ''' <summary>Makes the column's cells that have no editor of their own a drop-down of the list.</summary>
        Public Property ValueList As IValueList
            Get
                Return DirectCast(Column.Tag, IValueList)
            End Get
            Set(ByVal value As IValueList)
                Column.Tag = value
                For Each row As DataGridViewRow In Column.DataGridView.Rows
                    If row.Cells(Column.Index).Tag Is Nothing Then row.Cells(Column.Index) = UltraGrid.MakeCell(Column, Nothing)
                Next
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Column.Width
            End Get
            Set(ByVal value As Integer)
                Column.Width = value
            End Set
        End Property

        ''' <summary>
        ''' Style and ButtonDisplayStyle are only stored in this stub and do not change how the
        ''' column's cells edit or whether buttons show. In Infragistics these settings do change
        ''' both.
        ''' </summary>
        Public Property Style As ColumnStyle
        Public Property ButtonDisplayStyle As ButtonDisplayStyle
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property MaskDataMode As UltraWinMaskedEdit.MaskMode
    End Class

    Public Class UltraGridRow
        Friend ReadOnly Grid As UltraGrid
        Friend ReadOnly Index As Integer

        Friend Sub New(ByVal grid As UltraGrid, ByVal index As Integer)
            Me.Grid = grid
            Me.Index = index
        End Sub

        Public ReadOnly Property Cells(ByVal key As String) As UltraGridCell
            Get
                Return New UltraGridCell(Me, New UltraGridColumn(Grid.Columns(key)))
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property Column As UltraGridColumn

        Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            Me.Row = row
            Me.Column = column
        End Sub

        Friend ReadOnly Property Cell As DataGridViewCell
            Get
                Return Row.Grid.Rows(Row.Index).Cells(Column.Column.Index)
            End Get
        End Property

        ''' <summary>The text shown, or while the cell is edited, the pending text or choice.</summary>
        Public ReadOnly Property Text As String
            Get
                Return Convert.ToString(Cell.EditedFormattedValue)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Cell.Value
            End Get
            Set(ByVal value As Object)
                Cell.Value = value
            End Set
        End Property

        ''' <summary>The editor that shows and edits this cell; Nothing gives the cell back to its column.</summary>
        Public Property Editor As EmbeddableEditorBase
            Get
                Return DirectCast(Cell.Tag, EmbeddableEditorBase)
            End Get
            Set(ByVal value As EmbeddableEditorBase)
                Row.Grid.Rows(Row.Index).Cells(Column.Column.Index) = UltraGrid.MakeCell(Column.Column, value)
            End Set
        End Property
    End Class

    ''' <summary>A hidden list whose DataSource items give the data values and display texts.</summary>
    Public Class UltraDropDown
        Inherits Control
        Implements IValueList

        Public Property DataSource As Object
        Public Property ValueMember As String
        Public Property DisplayMember As String
        ''' <summary>
        ''' This layout has no grid behind it, so Bands(0).Columns(key) on it fails with a null
        ''' reference in this stub. Infragistics lets a drop-down's columns be set up through its
        ''' layout.
        ''' </summary>
        Public ReadOnly Property DisplayLayout As New UltraGridLayout(Nothing)

        Private Function GetItems() As List(Of ValueListItem) Implements IValueList.GetItems
            Dim items As New List(Of ValueListItem)
            For Each record As Object In DirectCast(DataSource, IEnumerable)
                Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(record)
                items.Add(New ValueListItem With {.DataValue = properties(ValueMember).GetValue(record),
                    .DisplayText = Convert.ToString(properties(DisplayMember).GetValue(record))})
            Next
            Return items
        End Function
    End Class

    Public Class RowEditTemplateDialogSettings
        Public Property AcceptButton As IButtonControl
        Public Property CancelButton As IButtonControl
    End Class

    ''' <summary>
    ''' Edits one grid row through its cell proxies, shown over the grid. Close(True) keeps the
    ''' edits; Close(False) puts back the values and editors the row had when it opened.
    ''' </summary>
    Public Class UltraGridRowEditTemplate
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property DialogSettings As New RowEditTemplateDialogSettings
        Friend Grid As UltraGrid
        Private row As UltraGridRow
        Private savedValues As Object()
        Private savedEditors As EmbeddableEditorBase()

        Friend Sub Open(ByVal row As UltraGridRow)
            Me.row = row
            savedValues = New Object(Grid.ColumnCount - 1) {}
            savedEditors = New EmbeddableEditorBase(Grid.ColumnCount - 1) {}
            For i As Integer = 0 To Grid.ColumnCount - 1
                savedValues(i) = row.Cells(Grid.Columns(i).Name).Value
                savedEditors(i) = row.Cells(Grid.Columns(i).Name).Editor
            Next
            Visible = True
            BringToFront()
            Bind(Nothing)
        End Sub

        ''' <summary>Shows the row's cells in each proxy but the one that changed one of them.</summary>
        Friend Sub Bind(ByVal changed As UltraGridCellProxy)
            For Each proxy As UltraGridCellProxy In Controls.OfType(Of UltraGridCellProxy)()
                If proxy IsNot changed Then proxy.Bind(row.Cells(proxy.ColumnKey))
            Next
        End Sub

        Public Sub Close(ByVal saveChanges As Boolean)
            For Each proxy As UltraGridCellProxy In Controls.OfType(Of UltraGridCellProxy)()
                If saveChanges Then proxy.EndEdit() Else proxy.CancelEdit()
            Next
            If Not saveChanges Then
                For i As Integer = 0 To Grid.ColumnCount - 1
                    row.Cells(Grid.Columns(i).Name).Editor = savedEditors(i)
                    row.Cells(Grid.Columns(i).Name).Value = savedValues(i)
                Next
            End If
            Visible = False
            Grid.Focus()
        End Sub

        Friend Function PressDialogButton(ByVal keyData As Keys) As Boolean
            Dim button As IButtonControl = If(keyData = Keys.Enter, DialogSettings.AcceptButton,
                If(keyData = Keys.Escape, DialogSettings.CancelButton, Nothing))
            If button IsNot Nothing Then button.PerformClick()
            Return button IsNot Nothing
        End Function

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Return PressDialogButton(keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End Function

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Shows and edits, with the cell's editor, the cell that ColumnKey names in the row that its
    ''' row edit template edits; until a row is bound it shows its own Text.
    ''' </summary>
    Public Class UltraGridCellProxy
        Inherits DataGridView

        Public Property ColumnKey As String
        Private cell As UltraGridCell

        Public Sub New()
            ColumnHeadersVisible = False
            RowHeadersVisible = False
            AllowUserToAddRows = False
            ScrollBars = Windows.Forms.ScrollBars.None
            EditMode = DataGridViewEditMode.EditOnEnter
            EditWatcher.Watch(Me, Nothing)
            Columns.Add("Cell", "")
            Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Rows.Add()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If cell Is Nothing Then Rows(0).Cells(0).Value = Text
        End Sub

        Friend Sub Bind(ByVal cell As UltraGridCell)
            CurrentCell = Nothing
            Me.cell = Nothing
            Rows(0).Cells(0) = UltraGrid.MakeCell(cell.Column.Column, cell.Editor)
            Rows(0).Cells(0).Value = cell.Value
            Me.cell = cell
        End Sub

        ' A committed change goes to the grid's cell and is a cell change there.
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If cell Is Nothing OrElse e.RowIndex < 0 Then Return
            cell.Value = Rows(0).Cells(0).Value
            cell.Row.Grid.RaiseCellChange(cell.Row.Index, cell.Column.Column.Index)
            DirectCast(Parent, UltraGridRowEditTemplate).Bind(Me)
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            Dim template As UltraGridRowEditTemplate = TryCast(Parent, UltraGridRowEditTemplate)
            ' Enter and Esc press the template's buttons; OK's Close(True) ends this edit.
            If template IsNot Nothing AndAlso template.PressDialogButton(keyData) Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

End Namespace
