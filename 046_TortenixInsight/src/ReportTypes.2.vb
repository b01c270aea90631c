' Gathers the enumerations shared across the report model, together with shared default font and
' foreground settings. They cover display object and form control kinds, summary functions,
' shapes, borders, layout, designer or production mode, report stages, drag sources, text
' decorations and special fields.
Imports System.Windows.Media
Public Class ReportTypes

    Public Enum DisplayObjectTypeEnum
        None
        DataField
        TextField
        Shape
        SummaryField
        SubReport
        ''' <summary>
        ''' Image is the value the report element searches test before casting a display object to
        ''' ImageDisplay.
        ''' </summary>
        Image
        LocalField
        FormulaField
        SpecialField
        FormControl
    End Enum

    Public Enum FormControlTypeEnum
        TextBox
        DropDown
        RadioButton
        CheckBox
        Label
    End Enum

    Public Enum FieldSummaryTypeEnum
        Sum
        Ave
        Max
        Min
        Count
    End Enum

    Public Enum LineShapeTypeEnum
        Free
        Vertical
        Horizontal
    End Enum

    Public Enum PageBorderTypeEnum
        None
        Fine
        Thin
        Medium
        Thick
    End Enum

    Public Enum ImageTypeEnum
        BMP
        GIF
        JPG
        PNG
        TIF
    End Enum

    Public Enum ShapeTypeEnum
        Line
        Rectangle
        Chart
    End Enum

    Public Enum BorderTypeEnum
        None
        SingleLine
        DoubleLine
    End Enum

    Public Enum ReportLayoutTypeEnum
        Listing
        Letter
        Form
    End Enum

    Public Enum ReportModeEnum
        ''' <summary>
        ''' In Designer mode element names are generated and made unique when set; in Production
        ''' they are stored as given.
        ''' </summary>
        Designer
        Production
    End Enum

    Public Enum ReportStageEnum
        GenerateReport
        WriteReport
    End Enum

    Public Enum DragElementTypeEnum
        DatabaseField
        LocalField
        FormulaField
        Shape
        Image
        SpecialField
        FormControl
    End Enum

    ''' <summary>
    ''' Member order differs from FieldSummaryTypeEnum (Max is 1 here and 2 there, Avg is 3 here
    ''' while Ave is 1 there), so the two cannot be converted by number.
    ''' </summary>
    Public Enum SummaryTypeEnum As Integer
        Sum
        Max
        Min
        Avg
    End Enum

    Public Enum TextDecorationEnum As Byte
        None = 0
        Underline = 1
        Strikethrough = 2
    End Enum

    Public Enum SpecialFieldTypeEnum
        PageNo
        CurrentDate
    End Enum

    ''' <summary>
    ''' Having no As clause, this shared field is typed Object rather than String, so readers
    ''' receive the name as an Object.
    ''' </summary>
    Public Shared ReportDefaultFontFamilyName = "Arial"
    Public Shared ReportDefaultFontSize As Integer = 10
    Public Shared ReportDefaultForground As Brush = Brushes.Black

End Class
