' Stands in for the data presenter's theme name, filtering state (the record manager's filtered-in records) and saved
' customizations of the commercial WPF control library (Infragistics.Windows.DataPresenter), which can't be had. SaveCustomizations writes the visibility
' of each field of the field layouts as XML, and LoadCustomizations reads it back onto the fields of the same name.
Imports System.Xml.Linq

Namespace Infragistics.Windows.DataPresenter

    ''' <summary>Which parts of saved customizations LoadCustomizations leaves out.</summary>
    <Flags>
    Public Enum CustomizationType
        None = 0
        FieldVisibility = 1
    End Enum

    Partial Public Class DataRecord
        ''' <summary>True while a record filter hides the record.</summary>
        Public Property IsFilteredOut As Boolean
    End Class

    ''' <summary>The records of a data presenter as filtering leaves them.</summary>
    Public Class RecordManager
        Private ReadOnly m_Presenter As DataPresenterBase

        Friend Sub New(presenter As DataPresenterBase)
            m_Presenter = presenter
        End Sub

        ''' <summary>The data records that no record filter hides.</summary>
        Public Function GetFilteredInDataRecords() As IEnumerable(Of DataRecord)
            Return m_Presenter.Records.OfType(Of DataRecord)().Where(Function(r) Not r.IsFilteredOut)
        End Function
    End Class

    Partial Public Class DataPresenterBase

        Public ReadOnly Property RecordManager As RecordManager
            Get
                Return New RecordManager(Me)
            End Get
        End Property

        Public Shared ReadOnly ThemeProperty As DependencyProperty = DependencyProperty.Register(
            "Theme", GetType(String), GetType(DataPresenterBase), New FrameworkPropertyMetadata(Nothing))

        ''' <summary>The name of the theme the presenter is drawn with.</summary>
        Public Property Theme As String
            Get
                Return DirectCast(GetValue(ThemeProperty), String)
            End Get
            Set(value As String)
                SetValue(ThemeProperty, value)
            End Set
        End Property

        ''' <summary>The visibility of each field of the field layouts, as XML.</summary>
        Public Function SaveCustomizations(Optional saveAll As Boolean = True) As String
            Dim root As New XElement("Customizations")
            For Each layout In FieldLayouts
                Dim layoutElement As New XElement("FieldLayout", New XAttribute("Key", If(layout.Key, "").ToString()))
                For Each field In layout.Fields
                    layoutElement.Add(New XElement("Field", New XAttribute("Name", If(field.Name, "")), New XAttribute("Visibility", field.Visibility.ToString())))
                Next
                root.Add(layoutElement)
            Next
            Return root.ToString(SaveOptions.DisableFormatting)
        End Function

        ''' <summary>Sets the fields named in customizations (from SaveCustomizations) to their saved visibility,
        ''' unless ignoreTypes names field visibility.</summary>
        Public Sub LoadCustomizations(customizations As String, Optional ignoreTypes As CustomizationType = CustomizationType.None)
            If String.IsNullOrEmpty(customizations) OrElse (ignoreTypes And CustomizationType.FieldVisibility) <> 0 Then Return
            Dim root = XElement.Parse(customizations)
            For Each layoutElement In root.Elements("FieldLayout")
                Dim key = CStr(layoutElement.Attribute("Key"))
                Dim layout = FieldLayouts.FirstOrDefault(Function(l) If(l.Key, "").ToString() = key)
                If layout Is Nothing Then Continue For
                For Each fieldElement In layoutElement.Elements("Field")
                    Dim field = layout.Fields.FirstOrDefault(Function(f) f.Name = CStr(fieldElement.Attribute("Name")))
                    Dim saved As Visibility
                    If field IsNot Nothing AndAlso [Enum].TryParse(CStr(fieldElement.Attribute("Visibility")), saved) Then field.Visibility = saved
                Next
            Next
        End Sub

    End Class

End Namespace
