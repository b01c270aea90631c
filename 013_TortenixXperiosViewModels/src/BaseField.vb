' Holds the design settings shared by every text-bearing report field: font, alignment, format
' string, growth flags, data type, text decoration, the RTF/XML content flags, evaluation stage, a
' hide-if-duplicated formula and four border sides. Each settable property works the same way. The
' setter hands its backing field and the new value to ChangePropertyValue. Only when that returns
' True does it raise PropertyChanged and call SetModified, both inherited from DisplayObject. The
' eight corner flags are computed from the border sides, so each side's setter also raises their
' change notices. Construction runs the base constructor, then SetDefaults, then optionally
' derives Format and TextAlignment from a data type; CloneBaseField copies the settings onto
' another field.
Imports System.ComponentModel
''' <summary>
''' The four side properties and the two stroke properties carry the Implements clauses for
''' IDisplayObjectsBorder; the corner flags carry none.
''' </summary>
Public Class BaseField
    Inherits DisplayObject
    Implements IDisplayObjectsBorder

    ''' <summary>
    ''' Backing fields for the properties below; those with a property are written only through its
    ''' setter in this class, so even the values assigned in SetDefaults pass through change
    ''' notification.
    ''' </summary>
    Private m_FontFamilyName As String
    ''' <summary>
    ''' A Byte, so sizes are limited to 0–255; SetDefaults stores 0 here alongside an empty family
    ''' name.
    ''' </summary>
    Private m_FontSize As Byte
    Private m_FontStyle As TortenixCoreEnums.FontStyleEnum
    Private m_FontWeight As TortenixCoreEnums.FontWeightEnum
    Private m_TopBorder As BorderTypeEnum
    Private m_BottomBorder As BorderTypeEnum
    Private m_LeftBorder As BorderTypeEnum
    Private m_RightBorder As BorderTypeEnum
    Private m_TextAlignment As TortenixCoreEnums.TextAlignmentEnum
    Private m_Format As String
    Private m_MaxCharacters As Int16
    Private m_MultiLine As Boolean
    Private m_DataType As Type
    Private m_TextDecoration As TextDecorationEnum
    Private m_BorderStroke As String
    Private m_BorderStrokeThickness As Double
    Private m_isRTF As Boolean
    Private m_isXML As Boolean
    Private m_HeightCanGrow As Boolean
    Private m_WidthCanGrow As Boolean
    Private m_EvaluateDuring As ReportStageEnum
    Private m_HideIfDuplicated As BooleanFormula
    Private m_FormulaText As String

    ''' <summary>
    ''' The Category, Browsable, ReadOnly and Description attributes on this and the other
    ''' properties decide how a PropertyGrid groups, shows and allows editing of each one.
    ''' </summary>
    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields font family")>
    Public Property FontFamilyName As String
        Get
            Return m_FontFamilyName
        End Get
        Set(value As String)
            ' The notification and the modified mark are both gated on ChangePropertyValue
            ' returning True, so they stay together for every property in this class.
            If ChangePropertyValue(m_FontFamilyName, value) Then
                RaisePropertyChanged(NameOf(FontFamilyName))
                SetModified()
            End If
        End Set
    End Property

    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields font size")>
    Public Property FontSize As Byte
        Get
            Return m_FontSize
        End Get
        Set(value As Byte)
            If ChangePropertyValue(m_FontSize, value) Then
                RaisePropertyChanged(NameOf(FontSize))
                SetModified()
            End If
        End Set
    End Property

    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields font style")>
    Public Property FontStyle As TortenixCoreEnums.FontStyleEnum
        Get
            Return m_FontStyle
        End Get
        Set(value As TortenixCoreEnums.FontStyleEnum)
            If ChangePropertyValue(m_FontStyle, value) Then
                RaisePropertyChanged(NameOf(FontStyle))
                SetModified()
            End If
        End Set
    End Property

    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields font weight")>
    Public Property FontWeight As TortenixCoreEnums.FontWeightEnum
        Get
            Return m_FontWeight
        End Get
        Set(value As TortenixCoreEnums.FontWeightEnum)
            If ChangePropertyValue(m_FontWeight, value) Then
                RaisePropertyChanged(NameOf(FontWeight))
                SetModified()
            End If
        End Set
    End Property

    <Category("Appearance")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields text alignment")>
    Public Property TextAlignment As TortenixCoreEnums.TextAlignmentEnum
        Get
            Return m_TextAlignment
        End Get
        Set(value As TortenixCoreEnums.TextAlignmentEnum)
            If ChangePropertyValue(m_TextAlignment, value) Then
                RaisePropertyChanged(NameOf(TextAlignment))
                SetModified()
            End If
        End Set
    End Property


    ''' <summary>
    ''' SetDefaults leaves this empty; the data-type constructor fills it for numeric and date
    ''' types, and its Case Else keeps it empty.
    ''' </summary>
    <Category("Appearance")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields format string")>
    Public Property Format As String
        Get
            Return m_Format
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Format, value) Then
                RaisePropertyChanged(NameOf(Format))
                SetModified()
            End If
        End Set
    End Property

    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set to true if field text is multi line")>
    Public Property MultiLine As Boolean
        Get
            Return m_MultiLine
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_MultiLine, value) Then
                RaisePropertyChanged(NameOf(MultiLine))
                SetModified()
            End If
        End Set
    End Property


    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set to true if field width can grow to fit content")>
    Public Property WidthCanGrow As Boolean
        Get
            Return m_WidthCanGrow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_WidthCanGrow, value) Then
                RaisePropertyChanged(NameOf(WidthCanGrow))
                SetModified()
            End If
        End Set
    End Property


    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Set to true if field height can grow to fit content")>
    Public Property HeightCanGrow As Boolean
        Get
            Return m_HeightCanGrow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HeightCanGrow, value) Then
                RaisePropertyChanged(NameOf(HeightCanGrow))
                SetModified()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hidden from the property grid; DataTypeName shows its text there as a read-only entry
    ''' instead.
    ''' </summary>
    <Browsable(False)> _
    Public Property DataType As Type
        Get
            Return m_DataType
        End Get
        Set(value As Type)
            If ChangePropertyValue(m_DataType, value) Then
                RaisePropertyChanged(NameOf(DataType))
                SetModified()
            End If
        End Set
    End Property

    <Category("Data")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("The fields data type")>
    Public ReadOnly Property DataTypeName() As String
        Get
            ' Returns the full type name, e.g. System.Decimal for a SummaryField; DataType is
            ' given a value by SetDefaults (String) before any constructor can replace it.
            Return DataType.ToString
        End Get
    End Property

    <Category("Font")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields Text decoration")>
    Public Property TextDecoration As TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(value As TextDecorationEnum)
            If ChangePropertyValue(m_TextDecoration, value) Then
                RaisePropertyChanged(NameOf(TextDecoration))
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' isRTF and isXML exclude each other: setting either to True clears the other.
    ''' </summary>
    <Category("Design")> _
    <Browsable(True)> _
    <[ReadOnly](False)>
    <Description("True if the data is in a Rich Text Format")>
    Public Property isRTF As Boolean
        Get
            Return m_isRTF
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_isRTF, value) Then
                RaisePropertyChanged(NameOf(isRTF))
                SetModified()
            End If
            ' Runs even when ChangePropertyValue reported no change, so setting True again still
            ' clears isXML. The nested isXML setter receives False, so its own check fails and the
            ' pair cannot recurse.
            If value = True And isXML = True Then
                isXML = False
            End If
        End Set
    End Property

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("True if the data is in XML Format")>
    Public Property isXML As Boolean
        Get
            Return m_isXML
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_isXML, value) Then
                RaisePropertyChanged(NameOf(isXML))
                SetModified()
            End If
            ' Mirror of the check in isRTF; the nested call passes False, which ends the chain
            ' after one step.
            If value = True And isRTF = True Then
                isRTF = False
            End If
        End Set
    End Property

    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The stage of the report production when the data is evaluated")>
    Public Property EvaluateDuring As ReportStageEnum
        Get
            Return m_EvaluateDuring
        End Get
        Set(value As ReportStageEnum)
            If ChangePropertyValue(m_EvaluateDuring, value) Then
                RaisePropertyChanged(NameOf(EvaluateDuring))
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Besides its own notice, raises notices for the four corner flags that read TopBorder, since
    ''' those computed properties have no setter of their own to announce a change.
    ''' </summary>
    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields top border style")>
    Public Property TopBorder As BorderTypeEnum Implements IDisplayObjectsBorder.TopBorder
        Get
            Return m_TopBorder
        End Get
        Set(value As BorderTypeEnum)
            If ChangePropertyValue(m_TopBorder, value) Then
                RaisePropertyChanged(NameOf(TopBorder))
                RaisePropertyChanged(NameOf(BorderTopLeftOuter))
                RaisePropertyChanged(NameOf(BorderTopLeftInner))
                RaisePropertyChanged(NameOf(BorderTopRightOuter))
                RaisePropertyChanged(NameOf(BorderTopRightInner))
                SetModified()
            End If
        End Set
    End Property


    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields bottom border style")>
    Public Property BottomBorder As BorderTypeEnum Implements IDisplayObjectsBorder.BottomBorder
        Get
            Return m_BottomBorder
        End Get
        Set(value As BorderTypeEnum)
            ' Refreshes the four corner flags that read BottomBorder.
            If ChangePropertyValue(m_BottomBorder, value) Then
                RaisePropertyChanged(NameOf(BottomBorder))
                RaisePropertyChanged(NameOf(BorderBottomLeftOuter))
                RaisePropertyChanged(NameOf(BorderBottomLeftInner))
                RaisePropertyChanged(NameOf(BorderBottomRightOuter))
                RaisePropertyChanged(NameOf(BorderBottomRightInner))
                SetModified()
            End If
        End Set
    End Property


    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields left border style")>
    Public Property LeftBorder As BorderTypeEnum Implements IDisplayObjectsBorder.LeftBorder
        Get
            Return m_LeftBorder
        End Get
        Set(value As BorderTypeEnum)
            ' Refreshes the four corner flags that read LeftBorder.
            If ChangePropertyValue(m_LeftBorder, value) Then
                RaisePropertyChanged(NameOf(LeftBorder))
                RaisePropertyChanged(NameOf(BorderTopLeftOuter))
                RaisePropertyChanged(NameOf(BorderTopLeftInner))
                RaisePropertyChanged(NameOf(BorderBottomLeftOuter))
                RaisePropertyChanged(NameOf(BorderBottomLeftInner))
                SetModified()
            End If
        End Set
    End Property


    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields right border style")>
    Public Property RightBorder As BorderTypeEnum Implements IDisplayObjectsBorder.RightBorder
        Get
            Return m_RightBorder
        End Get
        Set(value As BorderTypeEnum)
            ' Notifies and marks modified before the corner notices; the four right-hand corner
            ' flags are refreshed just as for the other sides.
            If ChangePropertyValue(m_RightBorder, value) Then
                RaisePropertyChanged(NameOf(RightBorder))
                SetModified()
                RaisePropertyChanged(NameOf(BorderTopRightOuter))
                RaisePropertyChanged(NameOf(BorderTopRightInner))
                RaisePropertyChanged(NameOf(BorderBottomRightOuter))
                RaisePropertyChanged(NameOf(BorderBottomRightInner))

            End If
        End Set
    End Property


    ''' <summary>
    ''' Colour kept as text; SetDefaults uses "Black".
    ''' </summary>
    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The fields border colour")>
    Public Property BorderStroke As String Implements IDisplayObjectsBorder.BorderStroke
        Get
            Return m_BorderStroke
        End Get
        Set(value As String)
            If ChangePropertyValue(m_BorderStroke, value) Then
                RaisePropertyChanged(NameOf(BorderStroke))
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults uses 0.75.
    ''' </summary>
    <Category("Border")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("The border thickness")>
    Public Property BorderStrokeThickness As Double Implements IDisplayObjectsBorder.BorderStrokeThickness
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(value As Double)
            If ChangePropertyValue(m_BorderStrokeThickness, value) Then
                RaisePropertyChanged(NameOf(BorderStrokeThickness))
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a BooleanFormula object. SetDefaults creates one owned by this field, and
    ''' CloneBaseField builds a fresh one for the copy, so these paths never leave two fields
    ''' holding the same instance.
    ''' </summary>
    <Category("Behavior")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Description("Hide the Object if same value as previous value")>
    Public Property HideIfDuplicated As BooleanFormula
        Get
            Return m_HideIfDuplicated
        End Get
        Set(value As BooleanFormula)
            If ChangePropertyValue(m_HideIfDuplicated, value) Then
                RaisePropertyChanged(NameOf(HideIfDuplicated))
                SetModified()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Outer corner flags are True only when both adjoining sides are DoubleLine; inner flags are
    ''' True when both sides are anything but None. Example: Top DoubleLine with Left DoubleLine
    ''' makes both top-left flags True; Top DoubleLine with Left None makes both False; Top
    ''' DoubleLine with Left any other non-None style makes Inner True and Outer False.
    ''' </summary>
    Public ReadOnly Property BorderTopLeftOuter() As Boolean
        Get
            If TopBorder = BorderTypeEnum.DoubleLine AndAlso LeftBorder = BorderTypeEnum.DoubleLine Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' True when both sides are drawn, whatever their styles.
    ''' </summary>
    Public ReadOnly Property BorderTopLeftInner() As Boolean
        Get
            If TopBorder <> BorderTypeEnum.None AndAlso LeftBorder <> BorderTypeEnum.None Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderTopRightOuter() As Boolean
        Get
            If TopBorder = BorderTypeEnum.DoubleLine AndAlso RightBorder = BorderTypeEnum.DoubleLine Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderTopRightInner() As Boolean
        Get
            If TopBorder <> BorderTypeEnum.None AndAlso RightBorder <> BorderTypeEnum.None Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderBottomLeftOuter() As Boolean
        Get
            If BottomBorder = BorderTypeEnum.DoubleLine AndAlso LeftBorder = BorderTypeEnum.DoubleLine Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderBottomLeftInner() As Boolean
        Get
            If BottomBorder <> BorderTypeEnum.None AndAlso LeftBorder <> BorderTypeEnum.None Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderBottomRightOuter() As Boolean
        Get
            If BottomBorder = BorderTypeEnum.DoubleLine AndAlso RightBorder = BorderTypeEnum.DoubleLine Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property BorderBottomRightInner() As Boolean
        Get
            If BottomBorder <> BorderTypeEnum.None AndAlso RightBorder <> BorderTypeEnum.None Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Base construction first, then SetDefaults. The defaults go through the property setters, so
    ''' they raise change notices and call SetModified while the object is still being built.
    ''' </summary>
    Public Sub New(Parent As SubArea, DisplayObjectType As DisplayObjectTypeEnum, DefaultName As String)
        MyBase.New(Parent, DisplayObjectType, DefaultName)
        SetDefaults()

    End Sub

    ''' <summary>
    ''' Starts like the other constructor, then stores DataType and uses it to choose Format and
    ''' TextAlignment.
    ''' </summary>
    Public Sub New(Parent As SubArea, DisplayObjectType As DisplayObjectTypeEnum, DefaultName As String, DataType As Type)
        MyBase.New(Parent, DisplayObjectType, DefaultName)
        SetDefaults()
        Me.DataType = DataType
        ' Inside this constructor the bare name DataType is the parameter, not the property. The
        ' type's full name is lower-cased and matched: GetType(Integer) gives System.Int32, which
        ' becomes system.int32 and selects "#####" with right alignment.
        Select Case DataType.ToString.ToLower
            Case "system.byte"
                Format = "###"
                TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Right
            Case "system.int16", "system.int32", "system.int64", "system.bigint"
                Format = "#####"
                TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Right
            Case "system.double", "system.decimal", "system.single"
                Format = "#####.##"
                TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Right
            ' Dates also align right, with a day-month-year pattern.
            Case "system.datetime"
                Format = "dd-MMM-yy"
                TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Right
            ' Any other type, e.g. String, aligns left and keeps the empty Format left by
            ' SetDefaults.
            Case Else
                TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Left
        End Select

    End Sub

    ''' <summary>
    ''' Marked Overloads, not Overrides, so it does not replace the base version for calls made
    ''' through a DisplayObject reference; it runs MyBase.SetDefaults itself before setting the
    ''' field defaults.
    ''' </summary>
    Protected Friend Overloads Sub SetDefaults()
        MyBase.SetDefaults()
        HeightCanGrow = False
        WidthCanGrow = False
        FontFamilyName = ""
        FontSize = 0
        TopBorder = BorderTypeEnum.None
        BottomBorder = BorderTypeEnum.None
        LeftBorder = BorderTypeEnum.None
        RightBorder = BorderTypeEnum.None
        BorderStroke = "Black"
        TextAlignment = TortenixCoreEnums.TextAlignmentEnum.Left
        Format = ""
        BorderStrokeThickness = 0.75
        FontStyle = TortenixCoreEnums.FontStyleEnum.Normal
        FontWeight = TortenixCoreEnums.FontWeightEnum.Normal
        MultiLine = False
        ' String is the default type, so fields built without a type still have a DataType and a
        ' DataTypeName.
        DataType = GetType(String)
        TextDecoration = TextDecorationEnum.None
        ' Both content flags start False, so their exclusion checks do nothing here.
        isRTF = False
        isXML = False
        ' A new BooleanFormula owned by this field, named after the property, with default value
        ' False.
        HideIfDuplicated = New BooleanFormula(Me, NameOf(HideIfDuplicated), False)
    End Sub

    ''' <summary>
    ''' Copies this field's settings onto an existing BaseField, starting with CloneDisplayObject.
    ''' Every value is written through the target's setters, so the target raises its own change
    ''' notices.
    ''' </summary>
    Public Sub CloneBaseField(ClonedBaseField As BaseField)
        CloneDisplayObject(ClonedBaseField)
        ClonedBaseField.FontFamilyName = FontFamilyName
        ClonedBaseField.FontSize = FontSize
        ClonedBaseField.FontStyle = FontStyle
        ClonedBaseField.FontWeight = FontWeight
        ClonedBaseField.TopBorder = TopBorder
        ClonedBaseField.BottomBorder = BottomBorder
        ClonedBaseField.LeftBorder = LeftBorder
        ClonedBaseField.RightBorder = RightBorder
        ClonedBaseField.TextAlignment = TextAlignment
        ClonedBaseField.Format = Format
        ClonedBaseField.MultiLine = MultiLine
        ClonedBaseField.DataType = DataType
        ClonedBaseField.TextDecoration = TextDecoration
        ClonedBaseField.BorderStroke = BorderStroke
        ClonedBaseField.BorderStrokeThickness = BorderStrokeThickness
        ' The setters keep isRTF and isXML exclusive, so copying one and then the other leaves the
        ' target matching a source that has at most one of them set.
        ClonedBaseField.isRTF = isRTF
        ClonedBaseField.isXML = isXML
        ClonedBaseField.WidthCanGrow = WidthCanGrow
        ClonedBaseField.HeightCanGrow = HeightCanGrow
        ClonedBaseField.Width = Width
        ClonedBaseField.Height = Height
        ClonedBaseField.Opacity = Opacity
        ClonedBaseField.HorizOffset = HorizOffset
        ClonedBaseField.VertOffset = VertOffset
        ClonedBaseField.Background = Background
        ClonedBaseField.Foreground = Foreground
        ClonedBaseField.EvaluateDuring = EvaluateDuring
        ' Builds a fresh BooleanFormula owned by the clone from the source's property name,
        ' default value and formula text, rather than sharing the source's object.
        ClonedBaseField.HideIfDuplicated = New BooleanFormula(ClonedBaseField, HideIfDuplicated.PropertyName, HideIfDuplicated.DefaultValue, HideIfDuplicated.FormulaText)
    End Sub

    ''' <summary>
    ''' Returns BaseField for this class and for any subclass that does not override it; none of the
    ''' field subclasses in this document do.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As Type
        Return GetType(BaseField)
    End Function

    ''' <summary>
    ''' A StringConverter that offers a fixed drop-down of "(Unspecified)" and the seven weekdays.
    ''' Because the standard values are exclusive, a PropertyGrid accepts only those entries. It
    ''' applies to a property that names it in a TypeConverter attribute.
    ''' </summary>
    Public Class DayList
        Inherits StringConverter
        Private _DayList As String() = {"(Unspecified)", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"}
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return New StandardValuesCollection(_DayList)
        End Function
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function
    End Class

End Class
