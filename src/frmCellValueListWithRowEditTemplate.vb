' Lets one grid column hold values of many types, each edited with its own editor. A FieldType
' cell names the type and the FieldValue cell beside it gets the matching editor.
' GetEditorsValueList builds the FieldType drop-down once. Each item's text is a type name and its
' Tag is a ready-made editor, so every handler finds an editor by looking up the row's FieldType
' text in that list. Load binds a table whose FieldType strings must equal those item texts.
' InitializeRow then attaches editors as rows appear, and CellChange swaps them when the user
' picks another type.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class frmCellValueListWithRowEditTemplate
    ''' <summary>
    ''' Cache for the list built by GetEditorsValueList. Every row with the same FieldType shares
    ''' the single editor instance stored in the matching item's Tag.
    ''' </summary>
    Dim editorsValueList As Infragistics.Win.ValueList = Nothing

#Region "UltraGrid1 Event Handlers"

    ''' <summary>
    ''' Fires while the cell is being edited. Because FieldType uses DropDownList style, e.Cell.Text
    ''' is the display text of the item just picked.
    ''' </summary>
    Private Sub UltraGrid1_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles UltraGrid1.CellChange
        'if the cell change was made in the FieldType cell, clear FieldValue cell value as this will be invalid for the new field type
        If "FieldType".Equals(e.Cell.Column.Key) Then
            ' The value is cleared before the editor is swapped, so the new editor never receives
            ' a value of the old type. For example, a Color value left under a Currency mask.
            e.Cell.Row.Cells("FieldValue").Value = DBNull.Value

            'update the editor for the FieldValue cell based on the new type in the FieldType cell
            Dim newFieldType As String = e.Cell.Text
            ' This local has the same name as the form field. It holds the cached list returned by
            ' the function, not a new one.
            Dim editorsValueList As Infragistics.Win.ValueList = GetEditorsValueList()
            ' The lookup matches display text exactly, so "Currency" finds its item but "currency"
            ' returns -1.
            Dim itemIndex As Integer = editorsValueList.FindStringExact(newFieldType)
            Dim editor As Infragistics.Win.EmbeddableEditorBase = Nothing
            ' When nothing matches, editor stays Nothing and the cell is left without an editor of
            ' its own.
            If itemIndex >= 0 Then editor = editorsValueList.ValueListItems(itemIndex).Tag
            e.Cell.Row.Cells("FieldValue").Editor = editor
        End If
    End Sub

    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        'set column width
        e.Layout.Bands(0).Columns("FieldType").ValueList = GetEditorsValueList()
        ' DropDownList lets the user choose only listed items. Any FieldType the user enters can
        ' therefore be found by FindStringExact.
        e.Layout.Bands(0).Columns("FieldType").Style = ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns("FieldType").Width = 150

        e.Layout.Bands(0).Columns("FieldValue").Width = 150
        ' Shows editor buttons, such as the color picker or combo arrow, on every FieldValue cell,
        ' not only the active one.
        e.Layout.Bands(0).Columns("FieldValue").ButtonDisplayStyle = ButtonDisplayStyle.Always
        ' Masked editors show both prompt characters and literals while displaying.
        e.Layout.Bands(0).Columns("FieldValue").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeBoth
        ' Only literals are stored in the value, so the Phone mask saves a string like "(123)
        ' 456-7890", the same form as the sample row.
        e.Layout.Bands(0).Columns("FieldValue").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
    End Sub

    ''' <summary>
    ''' Runs for each row when the table is bound and again when a row is refreshed. It uses the
    ''' same lookup as CellChange but keeps the existing FieldValue, so the loaded sample values
    ''' survive.
    ''' </summary>
    Private Sub UltraGrid1_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles UltraGrid1.InitializeRow
        Dim fieldTypeText As String = e.Row.Cells("FieldType").Text
        Dim editorsValueList As Infragistics.Win.ValueList = GetEditorsValueList()
        Dim itemIndex As Integer = editorsValueList.FindStringExact(fieldTypeText)
        Dim editor As Infragistics.Win.EmbeddableEditorBase = Nothing
        If itemIndex >= 0 Then editor = editorsValueList.ValueListItems(itemIndex).Tag
        e.Row.Cells("FieldValue").Editor = editor
    End Sub

    ''' <summary>
    ''' Builds the list lazily on the first call from InitializeLayout or InitializeRow. The order
    ''' of the Add calls is the order shown in the FieldType drop-down.
    ''' </summary>
    Private Function GetEditorsValueList() As Infragistics.Win.ValueList
        ' Returning the cache keeps each editor instance unique. It also means the UltraDropDown
        ' below is added to the form's controls only once.
        If Not (Me.editorsValueList Is Nothing) Then Return Me.editorsValueList

        Dim editor As Infragistics.Win.EmbeddableEditorBase = Nothing
        Dim ownerChangeSettings As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
        Dim vl As Infragistics.Win.ValueList = Nothing

        ' The field is assigned before it is filled, and items are added to it in place.
        Me.editorsValueList = New Infragistics.Win.ValueList

        '######Text Editing######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.String)
        editor = New Infragistics.Win.EditorWithText( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ' A new entry needs three things that agree: an item added here, the same string in the
        ' Load table, and an editor in the Tag.
        Me.editorsValueList.ValueListItems.Add("Text Editor").Tag = editor

        '######Color Picker Editor######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.Drawing.Color)
        editor = New Infragistics.Win.ColorPickerEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Color").Tag = editor

        '######Font Selector######
        vl = New Infragistics.Win.ValueList()
        'populate the value list with font family names
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.String)
        ' Enumerates the font families installed on the machine, so the Font editor's list differs
        ' from one machine to another.
        For i As Integer = 0 To System.Drawing.FontFamily.Families.Length - 1
            vl.ValueListItems.Add(System.Drawing.FontFamily.Families(i).Name)
        Next i
        ' The font names become the choices of the FontNameEditor's list. The cell stores the
        ' chosen name as a String.
        ownerChangeSettings.ValueList = vl
        editor = New Infragistics.Win.FontNameEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Font").Tag = editor

        '######Currency######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(Decimal)
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ownerChangeSettings.MaskInput = "$ -nn,nnn,nnn.nn"
        ' "Currency" is both the item's data value, which the FieldType cell stores, and its display
        ' text. Lookups use only the display text and the Tag. The mask takes an optional minus, up
        ' to eight integer digits with group separators and two decimals, e.g. 12,345,678.90.
        Me.editorsValueList.ValueListItems.Add("Currency").Tag = editor

        '######Floating point editor######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(Double)
        ' Accepts an optional minus, up to eight integer digits and four decimals. For example,
        ' -12345678.1234 fits, while 123456789 has one integer digit too many.
        ownerChangeSettings.MaskInput = "-nnnnnnnn.nnnn"
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Double").Tag = editor

        '######Integer######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(Int32)
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ' Allows an optional minus and up to eight digits, so the sample 100 fits but 123456789
        ' does not.
        ownerChangeSettings.MaskInput = "-nnnnnnnn"
        Me.editorsValueList.ValueListItems.Add("Integer").Tag = editor

        '######IP Address######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(System.String)
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ownerChangeSettings.MaskInput = "nnn\.nnn\.nnn\.nnn"
        Me.editorsValueList.ValueListItems.Add("IPv4 Address").Tag = editor

        '######Phone######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(System.String)
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ' The parentheses, space and hyphen are literals. With MaskDataMode IncludeLiterals they
        ' are kept in the stored string.
        ownerChangeSettings.MaskInput = "(###) ###-####"
        Me.editorsValueList.ValueListItems.Add("Phone").Tag = editor

        '######Yes & No Drop-down options######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.Boolean)
        ' The item values are Booleans and the display texts are words. A cell holding False
        ' therefore shows "No".
        Dim yesNoValues As New Infragistics.Win.ValueList()
        yesNoValues.ValueListItems.Add(True, "Yes")
        yesNoValues.ValueListItems.Add(False, "No")
        ' The combo maps the chosen text back to its Boolean data value before storing it in the
        ' cell.
        ownerChangeSettings.ValueList = yesNoValues
        editor = New Infragistics.Win.EditorWithCombo( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Drop-down Yes/No Options").Tag = editor

        '######Yes & No Option Set######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.Boolean)
        ' A separate ValueList instance is built for the option set instead of reusing the combo's
        ' list.
        yesNoValues = New Infragistics.Win.ValueList()
        yesNoValues.ValueListItems.Add(True, "Yes")
        yesNoValues.ValueListItems.Add(False, "No")
        ownerChangeSettings.ValueList = yesNoValues
        editor = New Infragistics.Win.OptionSetEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Yes/No Option Set").Tag = editor

        '######True/False Checkbox######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.Boolean)
        editor = New Infragistics.Win.CheckEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("True/False Checkbox").Tag = editor

        '######True/False/DBNull Checkbox######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ownerChangeSettings.DataType = GetType(System.Boolean)
        editor = New Infragistics.Win.CheckEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        ' ThreeState adds an indeterminate state, so the check box can display the DBNull held by
        ' the sample row.
        CType(editor, Infragistics.Win.CheckEditor).ThreeState = True
        Me.editorsValueList.ValueListItems.Add("True/False/DBNull Checkbox").Tag = editor

        '######Date######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(System.DateTime)
        ' Month, day and four-digit year. The DateTimeEditor also gives a calendar drop-down.
        ownerChangeSettings.MaskInput = "mm/dd/yyyy"
        editor = New Infragistics.Win.DateTimeEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Date").Tag = editor

        '######Time######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(System.DateTime)
        ' Time is edited as a DateTime through a plain mask, using a 12-hour clock with an AM/PM
        ' part from tt.
        ownerChangeSettings.MaskInput = "hh:mm:ss tt"
        editor = New Infragistics.Win.EditorWithMask( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Time").Tag = editor

        '######DateTime######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        'New arrangement of the DataType and MaskInput statements fixes a bug with mask loading logic
        ownerChangeSettings.DataType = GetType(System.DateTime)
        ' This mask uses a two-digit year, unlike the Date entry's four digits.
        ownerChangeSettings.MaskInput = "mm/dd/yy hh:mm:ss"
        editor = New Infragistics.Win.DateTimeEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Date & Time").Tag = editor

        '######Progress Bar######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ' The progress bar shows the Int32 cell value. The sample row supplies 75.
        ownerChangeSettings.DataType = GetType(System.Int32)
        editor = New Infragistics.Win.UltraWinProgressBar.ProgressBarEditor( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Progress Bar").Tag = editor

        '######Drop-down using ValueList######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        Dim vlist As New Infragistics.Win.ValueList()
        ' Each item pairs an integer data value with a word. The sample row's 4 displays as
        ' "Four".
        vlist.ValueListItems.Add(0, "Zero")
        vlist.ValueListItems.Add(1, "One")
        vlist.ValueListItems.Add(2, "Two")
        vlist.ValueListItems.Add(3, "Three")
        vlist.ValueListItems.Add(4, "Four")
        vlist.ValueListItems.Add(5, "Five")
        ownerChangeSettings.ValueList = vlist
        ' DataType is Int32 so the combo's data values and the cell value compare as integers.
        ownerChangeSettings.DataType = GetType(Int32)
        editor = New Infragistics.Win.EditorWithCombo( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Drop-down using ValueList").Tag = editor

        '######Drop-down using UltraDropDown######
        ownerChangeSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
        ' Hidden because it only serves as the list behind the combo editor, not as a visible
        ' control.
        Dim dropDown As New Infragistics.Win.UltraWinGrid.UltraDropDown
        dropDown.Visible = False
        'must place the dropdown control on the form,
        'if it is shared between multiple editors the list order should be
        'set in the value list
        Me.Controls.Add(dropDown)

        ' ValueMember and DisplayMember name the ID and Data members of Record. The sample
        ' FieldValue 2 is matched against ID, and the Data text is displayed.
        dropDown.DataSource = New Record() { _
            New Record("Cust 1"), _
            New Record("Cust 2"), _
            New Record("Cust 3"), _
            New Record("Cust 4")}
        dropDown.ValueMember = "ID"
        dropDown.DisplayMember = "Data"
        dropDown.DisplayLayout.Override.CellAppearance.BackColor = Color.LightYellow
        dropDown.DisplayLayout.Override.CellAppearance.BackColor2 = Color.Yellow
        dropDown.DisplayLayout.Override.CellAppearance.BackGradientStyle = GradientStyle.BackwardDiagonal

        ' The UltraDropDown takes the place of a ValueList as the editor's list source.
        ownerChangeSettings.ValueList = dropDown
        ownerChangeSettings.DataType = GetType(Int32)
        editor = New Infragistics.Win.EditorWithCombo( _
                New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ownerChangeSettings))
        Me.editorsValueList.ValueListItems.Add("Drop-down using UltraDropDown").Tag = editor

        ' All later calls return this same instance through the early exit at the top.
        Return Me.editorsValueList
    End Function

#End Region

    ''' <summary>
    ''' Builds the sample data and binds it. The FieldValue column is typed Object so each row can
    ''' hold a value of a different type.
    ''' </summary>
    Private Sub frmCellValueListWithRowEditTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'create the data we want to edit in the grid
        Dim table As New DataTable()
        ' Each FieldType string below must equal an item text in GetEditorsValueList. Otherwise
        ' InitializeRow finds no editor for that row.
        table.Columns.Add("FieldType", GetType(System.String))
        table.Columns.Add("FieldValue", GetType(System.Object))

        table.Rows.Add("Text Editor", "Text")
        table.Rows.Add("Color", Color.Blue)
        table.Rows.Add("Font", Me.Font.Name)
        table.Rows.Add("Currency", 100D)
        table.Rows.Add("Double", 100.0)
        table.Rows.Add("Integer", 100)
        table.Rows.Add("IPv4 Address", "192.168.1.1")
        table.Rows.Add("Phone", "(123) 456-7890")
        table.Rows.Add("Drop-down Yes/No Options", False)
        table.Rows.Add("Yes/No Option Set", False)
        table.Rows.Add("True/False Checkbox", True)
        table.Rows.Add("True/False/DBNull Checkbox", DBNull.Value)
        table.Rows.Add("Date", DateTime.Now)
        table.Rows.Add("Time", DateTime.Now)
        table.Rows.Add("Date & Time", DateTime.Now)
        table.Rows.Add("Drop-down using ValueList", 4)
        table.Rows.Add("Drop-down using UltraDropDown", 2)
        table.Rows.Add("Progress Bar", 75)

        '##############Set the RowEditTemplate##################
        UltraGrid1.DisplayLayout.Bands(0).RowEditTemplate = Me.UltraGridRowEditTemplate1

        ' Binding comes last, after the template is attached. Binding fires InitializeLayout and
        ' then InitializeRow for each row, which builds the editor list on first use.
        UltraGrid1.DataSource = table
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' True keeps the edits made in the row edit template.
        UltraGridRowEditTemplate1.Close(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' False discards the template's edits and closes it.
        UltraGridRowEditTemplate1.Close(False)
    End Sub

End Class
