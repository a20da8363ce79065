' Shows a two-column grid in which each row's FieldType text picks the editor used for that row's
' FieldValue cell. The Load handler binds a DataTable of sample rows, which makes the grid raise
' InitializeLayout and then InitializeRow for each row. Those handlers, and CellChange, all call
' GetEditorsValueList, which builds one ValueList on its first call and caches it in a field. Each
' item's text is a FieldType value and its Tag holds a ready-made embeddable editor. The row
' handlers look the text up with FindStringExact and put the Tag's editor on the FieldValue cell,
' so rows with the same type share one editor instance.
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.ComponentModel
Imports System.Resources

Public Class frmCellValueList

#Region "UI Control Event Handlers"

    ''' <summary>
    ''' Runs when the grid lays out the bound table, before the rows are initialized, so its call to
    ''' GetEditorsValueList is the one that builds the cache. The FieldType column gets that list as
    ''' its drop-down, and DropDownValidate checks typed text against the list's items, which lets
    ''' the row handlers find an editor for the accepted values.
    ''' </summary>
    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout

        Dim vl As Infragistics.Win.ValueList
        vl = GetEditorsValueList()

        ' Use the global ValueList "EditorsValueList"
        e.Layout.Bands(0).Columns("FieldType").ValueList = vl
        e.Layout.Bands(0).Columns("FieldType").Style = ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns("FieldType").Width = 150

        ' Setup Value cell size and button display style so it looks like the others.
        e.Layout.Bands(0).Columns("FieldValue").Width = 150
        ' Edit buttons of editors that have them, such as the drop-downs and the color picker, are
        ' shown at all times rather than only while editing.
        e.Layout.Bands(0).Columns("FieldValue").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always

        ' These column settings decide how masked text is shown and stored: both literals and
        ' prompt characters are displayed, and only literals are kept in the value, e.g. the
        ' parentheses and dash of "(123) 456-7890".
        e.Layout.Bands(0).Columns("FieldValue").MaskDisplayMode = MaskMode.IncludeBoth
        e.Layout.Bands(0).Columns("FieldValue").MaskDataMode = MaskMode.IncludeLiterals

    End Sub

    ''' <summary>
    ''' Runs for each row as it is bound. The per-cell editor is not part of the data, so it is
    ''' restored here from the row's stored FieldType text.
    ''' </summary>
    Private Sub UltraGrid1_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles UltraGrid1.InitializeRow

        ' Set the Editor Tag using the value stored in the Selected ValueListItem object's tag
        Dim cellText As String
        Dim vl As Infragistics.Win.ValueList

        Dim ed As Infragistics.Win.EmbeddableEditorBase
        Dim valueListItemIndex As Integer

        cellText = e.Row.Cells("FieldType").Text
        vl = GetEditorsValueList()

        ' FindStringExact gives -1 when no item's text equals the cell text; ed then stays
        ' Nothing, so the cell gets no per-row editor rather than a stale one.
        valueListItemIndex = vl.FindStringExact(cellText)

        ed = Nothing

        If valueListItemIndex >= 0 Then
            ' The ValueList Text()s directly match the EditorName() property of our EmbeddableEditorBase-derived Editor()s
            ed = DirectCast(vl.ValueListItems(valueListItemIndex).Tag, Infragistics.Win.EmbeddableEditorBase)
        End If

        e.Row.Cells("FieldValue").Editor = ed

    End Sub

    ''' <summary>
    ''' CellChange fires while the user changes a cell, not only on leaving it, so a FieldType edit
    ''' swaps the FieldValue editor straight away; edits to other columns are ignored.
    ''' </summary>
    Private Sub UltraGrid1_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles UltraGrid1.CellChange

        If "FieldType".Equals(e.Cell.Column.Key) = True Then

            ' The old value is cleared before the new editor is attached, so a value of one type,
            ' such as a Color, is not left in a cell now edited as a Date or Integer.
            e.Cell.Row.Cells("FieldValue").Value = DBNull.Value

            Dim cellText As String
            Dim vl As Infragistics.Win.ValueList

            Dim ed As Infragistics.Win.EmbeddableEditorBase
            Dim valueListItemIndex As Integer

            ' During editing this is the text being typed, so a partly typed type name finds no
            ' item and leaves FieldValue with no per-row editor until the text matches exactly.
            cellText = e.Cell.Text
            vl = GetEditorsValueList()

            valueListItemIndex = vl.FindStringExact(cellText)

            ed = Nothing

            If valueListItemIndex >= 0 Then
                ' The ValueList Text()s directly match the EditorName() property of our EmbeddableEditorBase-derived Editor()s
                ed = DirectCast(vl.ValueListItems(valueListItemIndex).Tag, Infragistics.Win.EmbeddableEditorBase)
            End If

            e.Cell.Row.Cells("FieldValue").Editor = ed

        End If

    End Sub

    ''' <summary>
    ''' Cache for the list built by GetEditorsValueList; Nothing until the first call, then shared
    ''' by the layout and every row handler for the life of the form.
    ''' </summary>
    Dim editorsValueList As Infragistics.Win.ValueList = Nothing

    ''' <summary>
    ''' Builds the list once and returns the cached one afterwards. Without the cache, each call
    ''' from InitializeRow and CellChange would create fresh editors and add another hidden
    ''' UltraDropDown to the form. Item order here is the order shown in the FieldType drop-down,
    ''' and each item text must equal a FieldType string stored by the Load handler.
    ''' </summary>
    Private Function GetEditorsValueList() As Infragistics.Win.ValueList

        '
        ' Create a Global ValueList if necessary
        '
        If editorsValueList Is Nothing Then

            ' These locals are reused by every entry below; each entry starts from a new settings
            ' object, so no editor shares another's type, mask or list.
            Dim ed As Infragistics.Win.EmbeddableEditorBase = Nothing
            Dim es As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
            Dim VL As Infragistics.Win.ValueList = Nothing

            editorsValueList = New Infragistics.Win.ValueList

            ' Text
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(String)
            ed = New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            ' Add returns the new item, so its Tag is set in the same statement; the text serves
            ' as both data value and display.
            editorsValueList.ValueListItems.Add("Text Editor").Tag = ed

            ' Color
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Color)
            ed = New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Color").Tag = ed

            ' Font
            '
            Dim FontVL As Infragistics.Win.ValueList
            FontVL = New Infragistics.Win.ValueList
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(String)
            ' One item per installed font family, e.g. 120 families give 120 names; the list is
            ' filled only when the cache is built, so fonts installed later do not appear.
            For x As Integer = 0 To System.Drawing.FontFamily.Families.Length - 1
                FontVL.ValueListItems.Add(System.Drawing.FontFamily.Families(x).Name)
            Next
            es.ValueList = FontVL
            ed = New Infragistics.Win.FontNameEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Font").Tag = ed

            ' Decimal (as Currency)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Decimal)
            Dim CurrencyEditor As Infragistics.Win.EditorWithMask
            CurrencyEditor = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            ' MaskInput is set after the editor is built; the owner was given this same settings
            ' object es.
            es.MaskInput = "$ -nn,nnn,nnn.nn"
            ' The text is both the item's data value, which the FieldType cell stores, and its
            ' display. Tag is what the row handlers read back.
            editorsValueList.ValueListItems.Add("Currency").Tag = CurrencyEditor

            ' Double (as Number)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Double)
            ' Eight places before the point and four after, with an optional minus sign.
            es.MaskInput = "-nnnnnnnn.nnnn"
            ed = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Double").Tag = ed

            ' Integer (as Number)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Int32)
            ed = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            es.MaskInput = "-nnnnnnnn"
            editorsValueList.ValueListItems.Add("Integer").Tag = ed

            ' IPv4 Address (as String)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(String)
            Dim strEditor As Infragistics.Win.EditorWithMask
            strEditor = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            ' The backslashes make each dot a literal, giving four groups of three places.
            es.MaskInput = "nnn\.nnn\.nnn\.nnn"
            editorsValueList.ValueListItems.Add("IPv4 Address").Tag = strEditor


            '
            ' Phone (as String)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(String)
            Dim PhoneEditor As Infragistics.Win.EditorWithMask
            PhoneEditor = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))

            ' Ten # places around literal parentheses, a space and a dash, in the form of the
            ' seeded "(123) 456-7890".
            es.MaskInput = "(###) ###-####"
            editorsValueList.ValueListItems.Add("Phone").Tag = PhoneEditor


            ' Bool (as Drop-Down)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Boolean)
            VL = New Infragistics.Win.ValueList
            ' Data values are Booleans and display texts are words, so the cell stores True or
            ' False while showing Yes or No; the seeded False shows as No.
            VL.ValueListItems.Add(True, "Yes")
            VL.ValueListItems.Add(False, "No")
            es.ValueList = VL
            Dim YesNoEditor As Infragistics.Win.EditorWithCombo
            YesNoEditor = New Infragistics.Win.EditorWithCombo(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Drop-down Yes/No Options").Tag = YesNoEditor


            ' Bool (as Option Set)
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Boolean)
            ' A separate list from the combo's, built with the same pairs.
            VL = New Infragistics.Win.ValueList
            VL.ValueListItems.Add(True, "Yes")
            VL.ValueListItems.Add(False, "No")
            es.ValueList = VL
            Dim OptEditor As Infragistics.Win.OptionSetEditor
            OptEditor = New Infragistics.Win.OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Yes/No Option Set").Tag = OptEditor


            ' Bool (as Check Box)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Boolean)
            Dim BoolEditor As Infragistics.Win.CheckEditor
            BoolEditor = New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("True/False Checkbox").Tag = BoolEditor

            ' Bool (as three-state Check Box)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Boolean)
            Dim BoolNullEditor As Infragistics.Win.CheckEditor
            BoolNullEditor = New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            ' The third state lets the box show DBNull, which the Load handler seeds for this row.
            BoolNullEditor.ThreeState = True
            editorsValueList.ValueListItems.Add("True/False/DBNull Checkbox").Tag = BoolNullEditor


            ' DateTime (as Date)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Date)
            es.MaskInput = "mm/dd/yyyy"
            ed = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Date").Tag = ed

            ' DateTime (as Time)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Date)
            ' Same Date type as the Date row; only the mask differs, showing hours, minutes,
            ' seconds and AM/PM.
            es.MaskInput = "hh:mm:ss tt"
            ed = New Infragistics.Win.EditorWithMask(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Time").Tag = ed

            ' DateTime (as Date & Time)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Date)
            es.MaskInput = "mm/dd/yy hh:mm:ss"
            ed = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Date & Time").Tag = ed

            ' Int32 (as Progress Bar)
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            es.DataType = GetType(Int32)
            ed = New Infragistics.Win.UltraWinProgressBar.ProgressBarEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Progress Bar").Tag = ed

            ' 
            ' Int32 via value list
            '
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            ' Data values 0 to 5 with word display texts; the row seeded with 4 shows Four.
            VL = New Infragistics.Win.ValueList
            VL.ValueListItems.Add(0, "Zero")
            VL.ValueListItems.Add(1, "One")
            VL.ValueListItems.Add(2, "Two")
            VL.ValueListItems.Add(3, "Three")
            VL.ValueListItems.Add(4, "Four")
            VL.ValueListItems.Add(5, "Five")
            es.ValueList = VL
            es.DataType = GetType(Int32)
            ed = New Infragistics.Win.EditorWithCombo(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Drop-down using ValueList").Tag = ed

            ' Lookup table, as Int32
            ' Implements dropdown using UltraDropDown
            es = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            Dim dd As Infragistics.Win.UltraWinGrid.UltraDropDown
            dd = New Infragistics.Win.UltraWinGrid.UltraDropDown
            dd.Visible = False
            ' The drop-down is a control, so it is placed on the form, hidden; with the cache this
            ' happens only once per form.
            Me.Controls.Add(dd)
            dd.DataSource = New Record() {New Record("Cust 1"), New Record("Cust 2"), New Record("Cust 3"), _
                            New Record("Cust 4")}
            ' Cells store the chosen Record's ID member and show its Data member; the Load handler
            ' seeds 2 for this type.
            dd.ValueMember = "ID"
            dd.DisplayMember = "Data"
            dd.DisplayLayout.Override.CellAppearance.BackColor = Color.LightYellow
            dd.DisplayLayout.Override.CellAppearance.BackColor2 = Color.Yellow
            dd.DisplayLayout.Override.CellAppearance.BackGradientStyle = GradientStyle.ForwardDiagonal

            ' The UltraDropDown serves as the combo editor's list, so the combo shows its grid of
            ' Records with the yellow gradient cells set above.
            es.ValueList = dd
            es.DataType = GetType(Int32)
            ed = New Infragistics.Win.EditorWithCombo(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(es))
            editorsValueList.ValueListItems.Add("Drop-down using UltraDropDown").Tag = ed

        End If

        ' Returned whether just built or cached, so callers never receive Nothing.
        Return editorsValueList

    End Function

    ''' <summary>
    ''' FieldValue is typed Object so each row can hold a value of its editor's own type: 100D is a
    ''' Decimal for Currency, 100.0 a Double and 100 an Integer. Row order does not need to follow
    ''' the list's item order.
    ''' </summary>
    Private Sub frmCellValueList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("FieldType", GetType(String))
        dt.Columns.Add("FieldValue", GetType(Object))
        dt.Rows.Add("Text Editor", "Text")
        dt.Rows.Add("Color", Color.Blue)
        dt.Rows.Add("Font", Me.Font.Name)
        dt.Rows.Add("Currency", 100D)
        dt.Rows.Add("Double", 100.0)
        dt.Rows.Add("Integer", 100)
        dt.Rows.Add("IPv4 Address", "192.168.1.1")    'strEditor
        dt.Rows.Add("Phone", "(123) 456-7890")
        dt.Rows.Add("Drop-down Yes/No Options", False)
        dt.Rows.Add("Yes/No Option Set", False)
        dt.Rows.Add("True/False Checkbox", True)
        dt.Rows.Add("True/False/DBNull Checkbox", DBNull.Value)    'BoolNullEditor
        dt.Rows.Add("Date", Date.Now)
        dt.Rows.Add("Time", Date.Now)
        dt.Rows.Add("Date & Time", Date.Now)
        dt.Rows.Add("Drop-down using ValueList", 4)
        dt.Rows.Add("Drop-down using UltraDropDown", 2)
        dt.Rows.Add("Progress Bar", 75)

        ' Binding is done last, after all rows exist, so the layout and row events that attach the
        ' editors see every seeded row.
        UltraGrid1.DataSource = dt

    End Sub

#End Region

End Class
