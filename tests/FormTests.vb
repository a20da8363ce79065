Imports System.Reflection

''' <summary>The program's forms, opened as the program opens them and driven as a user drives them.</summary>
Public Class FormTests

    ' Record numbers its IDs across the process; the lookup rows expect a list numbered from 1.
    Private Shared Function OpenForm(Of T As {Form, New})() As T
        ' The counter is private and static, so it is reset through reflection, and this must
        ' happen before New T(), because the rows the form builds take their IDs from it;
        ' otherwise the IDs would carry on from the previous test.
        GetType(Record).GetField("autoIncId", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, 0)
        Dim form As New T()
        ' Showing the form lays out the grid, so cells get display rectangles for Mouse and can
        ' enter edit mode.
        form.Show()
        Return form
    End Function

    Private Shared Function GridOf(ByVal form As Form) As UltraGrid
        ' Looks only among the form's direct child controls; if no such control exists the result
        ' is Nothing.
        Return DirectCast(form.Controls("UltraGrid1"), UltraGrid)
    End Function

    Private Shared Function RowOf(ByVal grid As UltraGrid, ByVal fieldType As String) As DataGridViewRow
        ' Single throws when no row, or more than one row, has this FieldType, so each label used
        ' by the tests must be unique. Calling Equals on the string means a DBNull cell simply
        ' fails to match.
        Return grid.Rows.Cast(Of DataGridViewRow)().Single(Function(row) fieldType.Equals(row.Cells("FieldType").Value))
    End Function

    Private Shared Function Edit(ByVal grid As DataGridView, ByVal cell As DataGridViewCell) As Control
        ' Moving the current cell also ends any edit still open on the previous cell.
        grid.CurrentCell = cell
        ' The guard covers grids that already entered edit mode on selection. The result is
        ' Nothing for cells, such as checkboxes, that host no editing control.
        If Not grid.IsCurrentCellInEditMode Then grid.BeginEdit(True)
        Return grid.EditingControl
    End Function

    Private Shared Sub Choose(ByVal editor As Control, ByVal text As String)
        Dim combo As ComboBox = DirectCast(editor, ComboBox)
        ' FindStringExact gives -1 for text not in the list, which clears the selection instead of
        ' throwing.
        combo.SelectedIndex = combo.FindStringExact(text)
    End Sub

    ' Mouse events as the window system delivers them, with the pointer over the cell.
    Private Shared Sub Mouse(ByVal grid As DataGridView, ByVal cell As DataGridViewCell, ByVal ParamArray events As String())
        ' The rectangle is in grid client coordinates, is not clipped (False), and is empty when
        ' the cell is scrolled out of view.
        Dim bounds As Rectangle = grid.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
        ' For a cell at X=100, Width=80, the center X is 100 + 80 \ 2 = 140.
        Dim center As New Point(bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2)
        ' The real pointer is moved to the same spot given in the event arguments, so code reading
        ' the mouse position agrees with them.
        Cursor.Position = grid.PointToScreen(center)
        For Each name As String In events
            ' OnDoubleClick takes EventArgs while the other handlers take MouseEventArgs; the
            ' parameter type picks the overload by reflection.
            Dim argsType As Type = If(name = "OnDoubleClick", GetType(EventArgs), GetType(MouseEventArgs))
            ' A MouseEventArgs is passed to every handler, which is valid for OnDoubleClick
            ' because it derives from EventArgs.
            GetType(DataGridView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {argsType}, Nothing) _
                .Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, center.X, center.Y, 0)})
        Next
    End Sub

    <Fact>
    Public Sub StartShowsEachValueWithItsRowsEditor()
        Using form As frmCellValueList = OpenForm(Of frmCellValueList)()
            Dim grid As UltraGrid = GridOf(form)
            Assert.Equal(18, grid.Rows.Count)
            Dim list As DataGridViewCell = RowOf(grid, "Drop-down using ValueList").Cells("FieldValue")
            Assert.IsAssignableFrom(Of DataGridViewComboBoxCell)(list)
            Assert.Equal("Four", list.FormattedValue)
            Dim box As DataGridViewCheckBoxCell = Assert.IsAssignableFrom(Of DataGridViewCheckBoxCell)(RowOf(grid, "True/False/DBNull Checkbox").Cells("FieldValue"))
            Assert.True(box.ThreeState)
            ' A three-state box starts on DBNull before any click.
            Assert.Equal(DBNull.Value, box.Value)
            Dim text As DataGridViewCell = RowOf(grid, "Text Editor").Cells("FieldValue")
            Assert.IsAssignableFrom(Of DataGridViewTextBoxCell)(text)
            Assert.Equal("Text", text.FormattedValue)
            Assert.Equal("Cust 2", RowOf(grid, "Drop-down using UltraDropDown").Cells("FieldValue").FormattedValue)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAFieldTypeClearsTheValueAndSwapsItsEditor()
        Using form As frmCellValueList = OpenForm(Of frmCellValueList)()
            Dim grid As UltraGrid = GridOf(form)
            Dim row As DataGridViewRow = RowOf(grid, "Color")
            ' The checks that follow run before EndEdit, so the value cell reacts to the selection
            ' in the open editor, not only to a commit.
            Choose(Edit(grid, row.Cells("FieldType")), "Drop-down using ValueList")
            Dim list As DataGridViewComboBoxCell = Assert.IsAssignableFrom(Of DataGridViewComboBoxCell)(row.Cells("FieldValue"))
            Assert.Equal(DBNull.Value, list.Value)
            Assert.Equal({"Zero", "One", "Two", "Three", "Four", "Five"}, list.Items.Cast(Of String)())
            Choose(Edit(grid, row.Cells("FieldType")), "True/False Checkbox")
            Assert.IsAssignableFrom(Of DataGridViewCheckBoxCell)(row.Cells("FieldValue"))
            ' Only after EndEdit is the chosen type stored in the FieldType cell.
            grid.EndEdit()
            Assert.Equal("True/False Checkbox", row.Cells("FieldType").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ValuesEnteredAreStoredAsTheirEditorsDataType()
        Using form As frmCellValueList = OpenForm(Of frmCellValueList)()
            Dim grid As UltraGrid = GridOf(form)
            Edit(grid, RowOf(grid, "Color").Cells("FieldValue")).Text = "Red"
            grid.EndEdit()
            ' The typed text "Red" is parsed into a Color value, not kept as a string.
            Assert.Equal(Color.Red, RowOf(grid, "Color").Cells("FieldValue").Value)

            ' Text that the data type cannot take is refused and leaves the old value.
            Edit(grid, RowOf(grid, "Integer").Cells("FieldValue")).Text = "abc"
            grid.EndEdit()
            ' The refused text must not leave the cell stuck in edit mode.
            Assert.False(grid.IsCurrentCellInEditMode)
            Assert.Equal(100, RowOf(grid, "Integer").Cells("FieldValue").Value)

            Dim lookup As DataGridViewCell = RowOf(grid, "Drop-down using UltraDropDown").Cells("FieldValue")
            Choose(Edit(grid, lookup), "Cust 3")
            grid.EndEdit()
            ' The list shows "Cust 3" but stores its ID 3, which matches only because OpenForm
            ' reset the counter.
            Assert.Equal(3, lookup.Value)

            Dim box As DataGridViewCell = RowOf(grid, "True/False/DBNull Checkbox").Cells("FieldValue")
            Dim stored As New List(Of Object)
            For click As Integer = 1 To 4
                ' Each pass is a full left click, so the box steps once through its states.
                Mouse(grid, box, "OnMouseDown", "OnMouseUp", "OnMouseClick")
                stored.Add(box.Value)
            Next
            ' Leading DBNull values are skipped before checking that all three states appear; for
            ' example True, False, DBNull, True contains each of them.
            Dim afterChecking As Object() = stored.SkipWhile(Function(value) IsDBNull(value)).ToArray()
            Assert.Contains(True, afterChecking)
            Assert.Contains(False, afterChecking)
            Assert.Contains(DBNull.Value, afterChecking)
        End Using
    End Sub

    <Fact>
    Public Sub RowEditTemplateKeepsEditsOnOkAndDropsThemOnCancel()
        Using form As frmCellValueListWithRowEditTemplate = OpenForm(Of frmCellValueListWithRowEditTemplate)()
            Dim grid As UltraGrid = GridOf(form)
            Dim template As UltraGridRowEditTemplate = DirectCast(form.Controls("UltraGridRowEditTemplate1"), UltraGridRowEditTemplate)
            ' Edit accepts these proxies, so they are DataGridViews, each holding one row and one
            ' cell.
            Dim typeProxy As UltraGridCellProxy = DirectCast(template.Controls("UltraGridCellProxy1"), UltraGridCellProxy)
            Dim valueProxy As UltraGridCellProxy = DirectCast(template.Controls("UltraGridCellProxy2"), UltraGridCellProxy)
            Assert.Equal(18, grid.Rows.Count)

            ' Double-clicking a row opens the template for that row.
            Mouse(grid, RowOf(grid, "Double").Cells("FieldType"), "OnDoubleClick")
            Assert.True(template.Visible)
            Edit(valueProxy, valueProxy.Rows(0).Cells(0)).Text = "12.5"
            DirectCast(template.Controls("btnOk"), Button).PerformClick()
            Assert.False(template.Visible)
            Assert.Equal(12.5, RowOf(grid, "Double").Cells("FieldValue").Value)

            Dim row As DataGridViewRow = RowOf(grid, "Color")
            Mouse(grid, row.Cells("FieldValue"), "OnDoubleClick")
            Choose(Edit(typeProxy, typeProxy.Rows(0).Cells(0)), "True/False Checkbox")
            ' A change made through the proxy reaches the grid row at once, and the row's value is
            ' cleared.
            Assert.Equal("True/False Checkbox", row.Cells("FieldType").Value)
            Assert.Equal(DBNull.Value, row.Cells("FieldValue").Value)
            Assert.IsAssignableFrom(Of DataGridViewCheckBoxCell)(valueProxy.Rows(0).Cells(0))
            ' Cancel must undo both the type change and the cleared value, restoring Color and
            ' Blue.
            DirectCast(template.Controls("btnCancel"), Button).PerformClick()
            Assert.False(template.Visible)
            Assert.Equal("Color", row.Cells("FieldType").Value)
            Assert.Equal("Blue", row.Cells("FieldValue").FormattedValue)
        End Using
    End Sub

End Class
