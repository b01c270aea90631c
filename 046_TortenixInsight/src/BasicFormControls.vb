' Defines the report field types that a design property grid shows and edits, plus simple form
' controls built on them. BaseField holds font, border, alignment, format and behaviour settings.
' Its constructors call the DisplayObject base, then SetDefaults, and the typed constructor then
' picks a format string and alignment from the data type. Each subclass adds the value or binding
' it displays. Each Clone method copies into a target that already exists, first through its
' parent's clone and then with its own fields. The attributes on each property control how a
' property grid groups, shows and edits it.
Imports System.ComponentModel
Imports System.Windows

''' <summary>
''' Common base for every field and form control here; it also carries the four side borders through
''' IDisplayObjectsBorder.
''' </summary>
Public Class BaseField
    Inherits DisplayObject

    Implements IDisplayObjectsBorder

    <Category("Font"), Browsable(True), [ReadOnly](False), Description("The fields font family")>
    Public Property FontFamilyName As String


    ''' <summary>
    ''' Held as a Byte, so sizes are whole numbers from 0 to 255.
    ''' </summary>
    <Category("Font"), Browsable(True), [ReadOnly](False), Description("The fields font size")>
    Public Property FontSize As Byte


    <Category("Font"), Browsable(True), [ReadOnly](False), Description("The fields font style")>
    Public Property FontStyle As System.Windows.FontStyle


    <Category("Font"), Browsable(True), [ReadOnly](False), Description("The fields font weight")>
    Public Property FontWeight As System.Windows.FontWeight

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("The fields text alignment")>
    Public Property TextAlignment As System.Windows.TextAlignment

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("The fields format string")>
    Public Property Format As String

    ''' <summary>
    ''' Zero means no limit; the typed constructor may replace the value passed in (see its Case
    ''' Else).
    ''' </summary>
    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("The maximum number of characters allowed")>
    Public Property MaxCharacters As Short

    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("Set to true if field text is multi line")>
    Public Property MultiLine As Boolean

    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("Set to true if field width can grow to fit content")>
    Public Property WidthCanGrow As Boolean

    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("Set to true if field height can grow to fit content")>
    Public Property HeightCanGrow As Boolean

    ''' <summary>
    ''' The typed constructor reads this type's full name to choose Format and TextAlignment.
    ''' </summary>
    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The fields data type")>
    Public Property DataType As Type

    <Category("Font"), Browsable(True), [ReadOnly](False), Description("The fields Text decoration")>
    Public Property TextDecoration As TextDecorationEnum

    <Category("Design"), Browsable(True), [ReadOnly](False), Description("True if the data is in a Rich Text Format")>
    Public Property isRTF As Boolean

    <Category("Design"), Browsable(True), [ReadOnly](False), Description("True if the data is in XML Format")>
    Public Property isXML As Boolean

    ''' <summary>
    ''' SetDefaults does not set this, so it keeps the enum's default value until assigned or
    ''' cloned.
    ''' </summary>
    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("The stage of the report production when the data is evaluated")>
    Public Property EvaluateDuring As ReportStageEnum

    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The fields top border style")>
    Public Property TopBorder As BorderTypeEnum Implements IDisplayObjectsBorder.TopBorder
    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The fields bottom border style")>
    Public Property BottomBorder As BorderTypeEnum Implements IDisplayObjectsBorder.BottomBorder
    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The fields left border style")>
    Public Property LeftBorder As BorderTypeEnum Implements IDisplayObjectsBorder.LeftBorder
    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The fields right border style")>
    Public Property RightBorder As BorderTypeEnum Implements IDisplayObjectsBorder.RightBorder
    ''' <summary>
    ''' The Editor attribute makes the property grid open the colour editor instead of a plain text
    ''' box.
    ''' </summary>
    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The fields border colour")>
    <Editor(GetType(PropertyEditorColor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property BorderStroke As Media.SolidColorBrush Implements IDisplayObjectsBorder.BorderStroke
    <Category("Border"), Browsable(True), [ReadOnly](False), Description("The border thickness")>
    Public Property BorderStrokeThickness As Double Implements IDisplayObjectsBorder.BorderStrokeThickness

    ''' <summary>
    ''' Edited as a formula rather than a plain Boolean; SetDefaults gives each field its own
    ''' formula, named after this property and starting False.
    ''' </summary>
    <Category("Behavior"), Browsable(True), [ReadOnly](False), Description("Hide the Object if same value as previous value")>
    <Editor(GetType(PropertyEditorBooleanFormula), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property HideIfDuplicated As BooleanFormula


    ''' <summary>
    ''' Untyped constructor: the field keeps the SetDefaults values, so DataType is String, Format
    ''' is empty and the text is left aligned.
    ''' </summary>
    Public Sub New(Parent As SubArea, DisplayObjectType As DisplayObjectTypeEnum, DefaultName As String)
        MyBase.New(Parent, DisplayObjectType, DefaultName)
        SetDefaults()
    End Sub

    ''' <summary>
    ''' SetDefaults runs before the arguments are stored, so DataType and MaxCharacters replace its
    ''' defaults rather than being reset by it.
    ''' </summary>
    Public Sub New(Parent As SubArea, DisplayObjectType As DisplayObjectTypeEnum, DefaultName As String, DataType As Type, Optional MaxCharacters As Short = 0)
        MyBase.New(Parent, DisplayObjectType, DefaultName)

        SetDefaults()

        Me.DataType = DataType
        Me.MaxCharacters = MaxCharacters

        ' Type.ToString gives the full name, for example "System.Int32", and lowering it makes the
        ' match case-free. A DataType of Nothing throws here. Nullable or other types fall to Case
        ' Else.
        Select Case DataType.ToString.ToLower
            Case "system.byte"
                Me.Format = "###"
                Me.TextAlignment = TextAlignment.Right
            ' Integer types use "#####". The "#" digit placeholder prints no zero, so 42 shows as
            ' "42" and 0 shows as an empty string.
            Case "system.int16", "system.int32", "system.int64", "system.bigint"
                Me.Format = "#####"
                Me.TextAlignment = TextAlignment.Right
            ' Two optional decimals with rounding: 1234.567 shows as "1234.57" and 3.5 shows as
            ' "3.5".
            Case "system.double", "system.decimal", "system.single"
                Me.Format = "#####.##"
                Me.TextAlignment = TextAlignment.Right
            ' Two-digit day, abbreviated month name and two-digit year, separated by hyphens; the
            ' month name follows the current culture.
            Case "system.datetime"
                Me.Format = "dd-MMM-yy"
                Me.TextAlignment = TextAlignment.Right
            ' Any other type, String included, is capped at 30 characters, whatever MaxCharacters
            ' was passed. For example, a String field created with 50 ends with 30.
            Case Else
                Me.MaxCharacters = 30
                Me.TextAlignment = TextAlignment.Left
        End Select
    End Sub

    ''' <summary>
    ''' Overloads hides the base SetDefaults by name. The base defaults are applied first, so the
    ''' field values below win where both set the same property.
    ''' </summary>
    Protected Friend Overloads Sub SetDefaults()
        MyBase.SetDefaults()
        Me.HeightCanGrow = False
        Me.WidthCanGrow = False
        Me.FontFamilyName = ReportDefaultFontFamilyName
        Me.FontSize = ReportDefaultFontSize
        Me.TopBorder = BorderTypeEnum.None
        Me.BottomBorder = BorderTypeEnum.None
        Me.LeftBorder = BorderTypeEnum.None
        Me.RightBorder = BorderTypeEnum.None
        Me.BorderStroke = Media.Brushes.Black
        Me.TextAlignment = TextAlignment.Left 'Default is Left Aligned
        Me.Format = "" 'Defaults to no formatting
        Me.BorderStrokeThickness = 0.75
        Me.FontStyle = FontStyles.Normal
        Me.FontWeight = FontWeights.Normal
        Me.MaxCharacters = 0 'Default is no maximum number of characters defined
        Me.MultiLine = False 'Default is no text wrapping
        Me.DataType = GetType(String) 'Defaults to a string of unknown length
        Me.TextDecoration = TextDecorationEnum.None 'Defaults to no special decorations
        Me.isRTF = False 'Defaults to text format (not RTF)
        Me.isXML = False 'Defaults to text format (not XML)
        ' A new formula object is made for each field, so fields built separately never share one.
        Me.HideIfDuplicated = New BooleanFormula(Me, "HideIfDuplicated", False)
    End Sub

    ''' <summary>
    ''' Copies into an existing target. The target's own DisplayObjectType and constructor-set
    ''' values are overwritten only where a line here assigns them. Subclass clone methods call this
    ''' first and then copy their own members.
    ''' </summary>
    Public Sub CloneBaseField(ByVal ClonedBaseField As BaseField)
        MyBase.CloneDisplayObject(ClonedBaseField)

        With ClonedBaseField
            .FontFamilyName = Me.FontFamilyName
            .FontSize = Me.FontSize
            .FontStyle = Me.FontStyle
            .FontWeight = Me.FontWeight
            .TopBorder = Me.TopBorder
            .BottomBorder = Me.BottomBorder
            .LeftBorder = Me.LeftBorder
            .RightBorder = Me.RightBorder
            .TextAlignment = Me.TextAlignment
            .Format = Me.Format
            .MaxCharacters = Me.MaxCharacters
            .MultiLine = Me.MultiLine
            .DataType = Me.DataType
            .TextDecoration = Me.TextDecoration
            .BorderStroke = Me.BorderStroke
            .BorderStrokeThickness = Me.BorderStrokeThickness
            .isRTF = Me.isRTF
            .isXML = Me.isXML
            .WidthCanGrow = Me.WidthCanGrow
            .HeightCanGrow = Me.HeightCanGrow
            .Width = Me.Width
            .Height = Me.Height
            .Opacity = Me.Opacity
            .HorizOffset = Me.HorizOffset
            .VertOffset = Me.VertOffset
            .Background = Me.Background
            .Foreground = Me.Foreground
            .HorizontalAlignment = Me.HorizontalAlignment
            .VerticalAlignment = Me.VerticalAlignment
            .EvaluateDuring = Me.EvaluateDuring
            ' The reference is assigned, not a new formula, so after cloning both fields hold the
            ' same HideIfDuplicated object.
            .HideIfDuplicated = Me.HideIfDuplicated
        End With
    End Sub

    ''' <summary>
    ''' Data, formula, local, special, summary and text fields inherit this and report BaseField.
    ''' BasicFormControl overrides it for itself and its subclasses.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As Type
        Return GetType(BaseField)
    End Function
    'Properties & Nested classes to assist in property grid editing 
    Public Class DayList
        Inherits StringConverter
        ''' <summary>
        ''' Fixed choices offered by the converter; the first entry stands for no day chosen.
        ''' </summary>
        Private _DayList() As String = {"(Unspecified)", "Monday", "Tuesday",
        "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"}
        ''' <summary>
        ''' Hands the property grid the eight strings above as its drop-down list.
        ''' </summary>
        Public Overrides Function GetStandardValues(ByVal   _
        context As  _
        System.ComponentModel.ITypeDescriptorContext) As  _
        System.ComponentModel.TypeConverter.StandardValuesCollection
            Return New  _
        System.ComponentModel.TypeConverter.StandardValuesCollection(_DayList)
        End Function     ' GetStandardValues
        ''' <summary>
        ''' Returning True tells the grid to show a drop-down at all.
        ''' </summary>
        Public Overrides Function GetStandardValuesSupported(ByVal   _
        context As _
        System.ComponentModel.ITypeDescriptorContext) As [Boolean]
            Return True
        End Function    ' GetStandardValuesSupported
        ''' <summary>
        ''' Returning True limits input to the listed values, so the user cannot type free text.
        ''' </summary>
        Public Overrides Function GetStandardValuesExclusive(ByVal  _
        context As _
        System.ComponentModel.ITypeDescriptorContext) As [Boolean]
            Return True
        End Function    ' GetStandardValuesExclusive
    End Class
End Class

''' <summary>
''' Field bound to a named column of the data source; the value read for the current row is kept in
''' DataValue.
''' </summary>
Public Class DataField
    Inherits BaseField

    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The datasource column name bound to this field")>
    Public Property DataColumn As String

    ''' <summary>
    ''' Hidden from the grid because it holds run-time data, not a design setting.
    ''' </summary>
    <Browsable(False)>
    Public Property DataValue As Object

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.DataField, DefaultName)
        Me.DataColumn = ""
        Me.DataValue = Nothing
    End Sub

    ''' <summary>
    ''' The Data argument is stored as the column name; the type-based format and alignment come
    ''' from the base constructor.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, Data As String, Optional MaxCharacters As Short = 0)
        MyBase.New(Parent, DisplayObjectTypeEnum.DataField, DefaultName, DataType, MaxCharacters)
        Me.DataColumn = Data
        Me.DataValue = Nothing
    End Sub

    ''' <summary>
    ''' Copies only the binding on top of the base settings; DataValue is not copied, so the clone
    ''' keeps its own.
    ''' </summary>
    Public Sub CloneDataField(ByRef ClonedField As DataField)
        Call CloneBaseField(ClonedField)
        ClonedField.DataColumn = Me.DataColumn
    End Sub
End Class

''' <summary>
''' Field whose value comes from a named formula.
''' </summary>
Public Class FormulaField
    Inherits BaseField

    ''' <summary>
    ''' ReadOnly(True) blocks editing in the grid only; code can still assign it.
    ''' </summary>
    <Category("Data"), Browsable(True), [ReadOnly](True), Description("The formula field definition")>
    Public Property FormulaName As String

    <Browsable(False)>
    Public Property DataValue As Object

    ''' <summary>
    ''' FormulaName stays Nothing until assigned or cloned.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormulaField, DefaultName)
    End Sub

    ''' <summary>
    ''' Passes 0 for MaxCharacters, though a String type still ends at 30 through the base Case
    ''' Else.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, FormulaName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormulaField, DefaultName, DataType, 0)
        Me.FormulaName = FormulaName
    End Sub

    Public Sub CloneField(ByRef ClonedField As FormulaField)
        Call CloneBaseField(ClonedField)
        ClonedField.FormulaName = Me.FormulaName
    End Sub
End Class

''' <summary>
''' Field bound to a named local value rather than to a data column.
''' </summary>
Public Class LocalField
    Inherits BaseField

    'Local field is the name of the screen value that this field is bound to
    <Browsable(False)>
    Public Property DataValue As Object

    <Category("Data"), Browsable(True), [ReadOnly](True), Description("The local field definition")>
    Public Property LocalFieldName As String

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.LocalField, DefaultName)
    End Sub

    ''' <summary>
    ''' Same pattern as DataField: type-based defaults from the base, then the name to bind to.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, LocalFieldName As String, Optional MaxCharacters As Short = 0)
        MyBase.New(Parent, DisplayObjectTypeEnum.LocalField, DefaultName, DataType, MaxCharacters)
        Me.LocalFieldName = LocalFieldName
    End Sub

    Public Sub CloneField(ByRef ClonedField As LocalField)
        Call CloneBaseField(ClonedField)
        ClonedField.LocalFieldName = Me.LocalFieldName
    End Sub
End Class

''' <summary>
''' Field whose content is chosen by SpecialFieldType.
''' </summary>
Public Class SpecialField
    Inherits BaseField

    <Category("Design"), Browsable(True), [ReadOnly](True), Description("Type of Special Field")>
    Public Property SpecialFieldType As SpecialFieldTypeEnum

    ''' <summary>
    ''' Uses the untyped base constructor, so DataType stays String and no format is chosen.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SpecialField, DefaultName)
    End Sub

    ''' <summary>
    ''' No data type is passed, so only the SetDefaults values apply alongside the chosen special
    ''' type.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String, SpecialFieldType As SpecialFieldTypeEnum)
        MyBase.New(Parent, DisplayObjectTypeEnum.SpecialField, DefaultName)
        Me.SpecialFieldType = SpecialFieldType
    End Sub

    Public Sub CloneSpecialField(ByRef ClonedField As SpecialField)
        Call CloneBaseField(ClonedField)
        ClonedField.SpecialFieldType = Me.SpecialFieldType
    End Sub
End Class

''' <summary>
''' Field that summarises DetailFieldName over BandName using FieldSummaryType.
''' </summary>
Public Class SummaryField
    Inherits BaseField

    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The Summary Type")>
    Public Property FieldSummaryType As FieldSummaryTypeEnum

    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The Field being Summerised")>
    Public Property DetailFieldName As String

    ''' <summary>
    ''' Holds a Double, while the declared DataType is Decimal; the format string suits both.
    ''' </summary>
    <Browsable(False)>
    Public Property DataValue As Double

    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The Band being Summerised")>
    Public Property BandName As String

    ''' <summary>
    ''' Both constructors fix DataType to Decimal, which gives Format "#####.##" with right
    ''' alignment.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SummaryField, DefaultName, GetType(Decimal), 0)
    End Sub

    ''' <summary>
    ''' The argument order differs from the other fields: the summary type and detail field come
    ''' before DefaultName, and the band comes last.
    ''' </summary>
    Public Sub New(Parent As SubArea, FieldSummaryType As FieldSummaryTypeEnum, DetailFieldName As String, DefaultName As String, BandName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SummaryField, DefaultName, GetType(Decimal), 0)
        Me.FieldSummaryType = FieldSummaryType
        Me.DetailFieldName = DetailFieldName
        Me.BandName = BandName
    End Sub

    ''' <summary>
    ''' DisplayObjectType is set again after the base copy, so the target is marked as a summary
    ''' field whatever it held before.
    ''' </summary>
    Public Sub CloneSummaryField(ByVal ClonedSummaryField As SummaryField)
        CloneBaseField(ClonedSummaryField)
        ClonedSummaryField.DisplayObjectType = DisplayObjectTypeEnum.SummaryField
        ClonedSummaryField.FieldSummaryType = Me.FieldSummaryType
        ClonedSummaryField.DetailFieldName = Me.DetailFieldName
        ClonedSummaryField.BandName = Me.BandName
    End Sub
End Class

''' <summary>
''' Fixed or free text field; DataValue is the text itself, edited in the grid through a free-text
''' editor.
''' </summary>
Public Class TextField
    Inherits BaseField

    <Category("Data"), Browsable(True), [ReadOnly](False), Description("The text displayed in this field")>
    <Editor(GetType(PropertyEditorFreeText), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property DataValue As String

    ''' <summary>
    ''' Hidden from the grid, and nothing in this class sets LinkedDetailField or
    ''' EmbeddedDataFields. Only CloneTextField copies them.
    ''' </summary>
    <Browsable(False)>
    Public Property LinkedDetailField As String

    <Browsable(False)>
    Public Property EmbeddedDataFields As Boolean

    ''' <summary>
    ''' Starts with empty text rather than Nothing.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName)
        Me.DataValue = ""
    End Sub

    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, ByVal DataValue As String, Optional MaxCharacters As Short = 0)
        MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName, DataType, MaxCharacters)
        Me.DataValue = DataValue
    End Sub

    Public Sub CloneTextField(ByVal ClonedTextField As TextField)
        CloneBaseField(ClonedTextField)
        With ClonedTextField
            .LinkedDetailField = Me.LinkedDetailField
            .EmbeddedDataFields = Me.EmbeddedDataFields
            .DataValue = Me.DataValue
        End With
    End Sub

    'Convert a Text Field to a Local Field
    Public Function ConvertToDataField() As LocalField
        ' A new LocalField gets all the base settings through CloneBaseField. The text in
        ' DataValue is not carried over, LocalFieldName stays Nothing, and this text field is left
        ' unchanged.
        Dim d As LocalField = New LocalField(Me.Parent, Me.Name)
        CloneBaseField(d)
        Return d
    End Function
End Class

''' <summary>
''' Base for the form controls below. FormControlType records which control it is, apart from
''' DisplayObjectType, which is always FormControl.
''' </summary>
Public Class BasicFormControl
    Inherits BaseField

    Private m_FormControlEnum As FormControlTypeEnum

    <Category("Design"), Browsable(True), [ReadOnly](True), Description("The Form Control Type")>
    Public Property FormControlType As FormControlTypeEnum
        Get
            Return m_FormControlEnum
        End Get
        Set
            m_FormControlEnum = Value
        End Set
    End Property

    ''' <summary>
    ''' Parent is a ReportElement here, unlike the SubArea taken by the field classes.
    ''' </summary>
    Public Sub New(Parent As ReportElement, FormControlType As FormControlTypeEnum, Name As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormControl, Name)
        Me.m_FormControlEnum = FormControlType
    End Sub

    ''' <summary>
    ''' FormControlType keeps the enum's default value until set.
    ''' </summary>
    Public Sub New(Parent As ReportElement, Name As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormControl, Name)
    End Sub

    ''' <summary>
    ''' Overridable, but the subclasses declare overloads with their own parameter type instead of
    ''' overriding. A call through a BasicFormControl variable therefore runs only this version and
    ''' copies no subclass members.
    ''' </summary>
    Public Overridable Sub CloneFormControl(ByVal ClonedFormControl As BasicFormControl)
        CloneBaseField(ClonedFormControl)

        ClonedFormControl.FormControlType = Me.FormControlType
    End Sub

    ''' <summary>
    ''' Every control class below inherits this and reports BasicFormControl.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As Type
        Return GetType(BasicFormControl)
    End Function
End Class

Public Class LabelFormControl
    Inherits BasicFormControl

    Private m_Text As String

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("Text to Display")>
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Width and height are assigned after the base constructor, so they replace any size
    ''' SetDefaults gave.
    ''' </summary>
    Public Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, FormControlTypeEnum.Label, Name)
        Me.FormControlType = FormControlTypeEnum.Label
        Me.Text = "Label"
        Me.Height = 20
        Me.Width = 100
    End Sub

    ''' <summary>
    ''' Chains to the base copy, then adds the label text.
    ''' </summary>
    Public Sub CloneFormControl(ByVal ClonedFormControl As LabelFormControl)
        MyBase.CloneFormControl(ClonedFormControl)
        ClonedFormControl.Text = Me.Text
    End Sub
End Class

''' <summary>
''' Check box control with caption text and a checked state that starts False.
''' </summary>
Public Class CheckBoxFormControl
    Inherits BasicFormControl

    Private m_Text As String
    Private m_Checked As Boolean

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("Checked")>
    Public Property Checked As Boolean
        Get
            Return m_Checked
        End Get
        Set
            m_Checked = Value
        End Set
    End Property

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("Text to Display")>
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property

    Public Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        ' The base constructor stores Label, and the next line replaces it, so a new check box
        ' ends with FormControlType CheckBox.
        MyBase.New(Parent, FormControlTypeEnum.Label, Name)
        Me.FormControlType = FormControlTypeEnum.CheckBox
        Me.Text = "Check Box"
        Me.Width = 130
        Me.Height = 20
    End Sub

    ''' <summary>
    ''' Copies the caption and the checked state after the base settings.
    ''' </summary>
    Public Sub CloneFormControl(ByVal ClonedFormControl As CheckBoxFormControl)
        MyBase.CloneFormControl(ClonedFormControl)
        ClonedFormControl.Text = Me.Text
        ClonedFormControl.Checked = Me.Checked
    End Sub
End Class

''' <summary>
''' Radio group showing one option per ValueList entry, with ValueIndex picking the selected one.
''' </summary>
Public Class RadioButtonFormControl
    Inherits BasicFormControl

    Private m_ValueList As List(Of String)
    ''' <summary>
    ''' Zero-based position in ValueList. It starts at 0, which selects "Option 1" after
    ''' construction. The setter accepts any Integer, so callers must keep it within 0 to Count - 1.
    ''' </summary>
    Private m_ValueIndex As Integer

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("Value List")>
    Public Property ValueList As List(Of String)
        Get
            Return m_ValueList
        End Get
        Set
            m_ValueList = Value
        End Set
    End Property

    <Category("Appearance"), Browsable(True), [ReadOnly](False), Description("Value Index (Zero Base)")>
    Public Property ValueIndex As Integer
        Get
            Return m_ValueIndex
        End Get
        Set
            m_ValueIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' As with the check box, Label is stored first and then replaced with RadioButton.
    ''' </summary>
    Public Sub New(ByVal Parent As ReportElement, ByVal Name As String)
        MyBase.New(Parent, FormControlTypeEnum.Label, Name)
        Me.FormControlType = FormControlTypeEnum.RadioButton
        Me.Width = 130
        Me.Height = 100
        ' Each new control gets its own list holding two starting options.
        Me.ValueList = New List(Of String)
        Me.ValueList.Add("Option 1")
        Me.ValueList.Add("Option 2")

    End Sub

    Public Sub CloneFormControl(ByVal ClonedFormControl As RadioButtonFormControl)
        MyBase.CloneFormControl(ClonedFormControl)
        ' The list reference is shared, not copied, so adding or removing options on either
        ' control changes both.
        ClonedFormControl.ValueList = Me.ValueList
        ClonedFormControl.ValueIndex = Me.ValueIndex
    End Sub


End Class
