' Stand-in for the control library that the forms are written against: only the members they
' call, on Windows Forms. Appearance settings are kept but have no effect.

Namespace Infragistics.Win

    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BorderColor As Color
        Public Property ForeColor As Color
        Public Property TextTrimming As TextTrimming
        Public Property TextHAlignAsString As String
        Public Property TextVAlignAsString As String
    End Class

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        Solid
        Dotted
    End Enum

    Public Enum GradientStyle
        [Default]
        Vertical
        Horizontal
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    ''' <summary>A list of data values with display texts: a ValueList, or an UltraDropDown's rows.</summary>
    Public Interface IValueList
        Function GetItems() As List(Of ValueListItem)
    End Interface

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String
        Public Property Tag As Object
    End Class

    Public Class ValueListItemsCollection
        Inherits List(Of ValueListItem)

        ''' <summary>Adds an item whose display text is the value's own text.</summary>
        Public Overloads Function Add(ByVal dataValue As Object) As ValueListItem
            Return Add(dataValue, Convert.ToString(dataValue))
        End Function

        Public Overloads Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem With {.DataValue = dataValue, .DisplayText = displayText}
            MyBase.Add(item)
            Return item
        End Function
    End Class

    Public Class ValueList
        Implements IValueList

        Public ReadOnly Property ValueListItems As New ValueListItemsCollection

        ''' <summary>The index of the item whose display text is exactly text, else -1.</summary>
        Public Function FindStringExact(ByVal text As String) As Integer
            Return ValueListItems.FindIndex(Function(item) String.Equals(item.DisplayText, text))
        End Function

        Private Function GetItems() As List(Of ValueListItem) Implements IValueList.GetItems
            Return ValueListItems
        End Function
    End Class

    ''' <summary>
    ''' Decides how a grid cell shows and edits its value: it makes the cell, reading its owner's
    ''' settings when used. Text editors show the value as text and store it as the DataType.
    ''' </summary>
    Public MustInherit Class EmbeddableEditorBase
        Protected ReadOnly Settings As UltraWinEditors.DefaultEditorOwnerSettings

        Protected Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            Settings = owner.Settings
        End Sub

        Friend Overridable Function CreateCell() As DataGridViewCell
            Return New TextCell With {.ValueType = Settings.DataType}
        End Function
    End Class

    Public Class EditorWithText
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>
    ''' The owner's MaskInput is never read in this stub, and the cell is a plain text cell. In
    ''' Infragistics the mask limits what can be typed.
    ''' </summary>
    Public Class EditorWithMask
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>
    ''' Colours are typed as text and parsed by the Color converter in this stub, with no picker,
    ''' unlike Infragistics, which offers a colour picker.
    ''' </summary>
    Public Class ColorPickerEditor
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>
    ''' Dates are typed as text in this stub, with no drop-down calendar, unlike Infragistics.
    ''' </summary>
    Public Class DateTimeEditor
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>A drop-down of the owner settings' ValueList; the cell stores the chosen item's data value.</summary>
    Public Class EditorWithCombo
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub

        Friend Overrides Function CreateCell() As DataGridViewCell
            Return New ValueListCell(Settings.ValueList) With {.ValueType = Settings.DataType}
        End Function
    End Class

    ''' <summary>
    ''' The options show as a drop-down list in this stub, unlike Infragistics, which shows them as
    ''' option buttons.
    ''' </summary>
    Public Class OptionSetEditor
        Inherits EditorWithCombo
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>
    ''' This stub lists only the owner settings' ValueList and fails with a null reference when none
    ''' is set. Infragistics lists the installed font names itself.
    ''' </summary>
    Public Class FontNameEditor
        Inherits EditorWithCombo
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>A check box; with ThreeState, DBNull is its third state.</summary>
    Public Class CheckEditor
        Inherits EmbeddableEditorBase
        Public Property ThreeState As Boolean

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub

        Friend Overrides Function CreateCell() As DataGridViewCell
            Return New CheckCell(ThreeState) With {.ValueType = Settings.DataType}
        End Function
    End Class

    ''' <summary>A text cell that shows and parses its value with its data type's converter: Color.Blue shows "Blue".</summary>
    Friend Class TextCell
        Inherits DataGridViewTextBoxCell

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return TypeDescriptor.GetConverter(value).ConvertToString(value)
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            If String.IsNullOrEmpty(CStr(formattedValue)) Then Return DBNull.Value
            Return TypeDescriptor.GetConverter(ValueType).ConvertFromString(CStr(formattedValue))
        End Function

        Public Overrides Function Clone() As Object
            Return New TextCell With {.ValueType = ValueType, .Tag = Tag}
        End Function
    End Class

    ''' <summary>A check box cell that stores True or False, and DBNull for the third state.</summary>
    Friend Class CheckCell
        Inherits DataGridViewCheckBoxCell

        Friend Sub New(ByVal threeState As Boolean)
            MyBase.New(threeState)
        End Sub

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            If TypeOf formattedValue Is CheckState Then
                If CType(formattedValue, CheckState) = CheckState.Indeterminate Then Return DBNull.Value
                Return CType(formattedValue, CheckState) = CheckState.Checked
            End If
            Return CBool(formattedValue)
        End Function

        Public Overrides Function Clone() As Object
            Return New CheckCell(ThreeState) With {.ValueType = ValueType, .Tag = Tag}
        End Function
    End Class

    ''' <summary>
    ''' A drop-down cell of a list's display texts. It stores the chosen item's data value; a value
    ''' the list lacks shows as its own text.
    ''' </summary>
    Friend Class ValueListCell
        Inherits DataGridViewComboBoxCell

        Private ReadOnly list As IValueList

        Friend Sub New(ByVal list As IValueList)
            Me.list = list
            For Each item As ValueListItem In list.GetItems()
                Items.Add(item.DisplayText)
            Next
        End Sub

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Dim item As ValueListItem = list.GetItems().Find(Function(i) Object.Equals(i.DataValue, value))
            Return If(item Is Nothing, Convert.ToString(value), item.DisplayText)
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Dim item As ValueListItem = list.GetItems().Find(Function(i) String.Equals(i.DisplayText, formattedValue))
            If item Is Nothing Then Throw New FormatException(String.Format("""{0}"" is not in the list.", formattedValue))
            Return item.DataValue
        End Function

        ' Paints "&" as itself, not as a mnemonic prefix.
        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, Replace(CStr(formattedValue), "&", "&&"), errorText, cellStyle, advancedBorderStyle, paintParts)
        End Sub

        Public Overrides Function Clone() As Object
            Return New ValueListCell(list) With {.ValueType = ValueType, .Tag = Tag}
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Public Class DefaultEditorOwnerSettings
        Public Property DataType As Type
        Public Property MaskInput As String
        Public Property ValueList As IValueList
    End Class

    Public Class DefaultEditorOwner
        Friend ReadOnly Settings As DefaultEditorOwnerSettings

        Public Sub New(ByVal settings As DefaultEditorOwnerSettings)
            Me.Settings = settings
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    ''' <summary>
    ''' The value shows as plain text in this stub, not as a progress bar as in Infragistics.
    ''' </summary>
    Public Class ProgressBarEditor
        Inherits EmbeddableEditorBase
        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum MaskMode
        [Default]
        IncludeLiterals
        IncludeBoth
    End Enum

End Namespace

Namespace Infragistics.Win.Misc

    Public Class UltraButton
        Inherits Button
    End Class

    Public Class UltraLabel
        Inherits Label
        Public Property Appearance As Appearance
    End Class

End Namespace
