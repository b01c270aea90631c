' Extends the Infragistics XamDataGrid with bindable dependency properties that round-trip the
' grid's customizations, including filters, through a string. Setting SaveFilter to True
' serializes the customizations with SaveCustomizations into FilterString. Setting LoadFilter to
' True reapplies a non-empty FilterString with LoadCustomizations. Each property's shared change
' callback casts the sender and forwards typed old and new values to an overridable instance
' method, so subclasses can hook the change. WPF runs these callbacks only when the effective
' value changes, so each flag must return to False before it can trigger another save or load.
Imports System.ComponentModel
Imports System.Windows

Public Class TortenixDataGrid
    Inherits Infragistics.Windows.DataPresenter.XamDataGrid
    Implements INotifyPropertyChanged

    Public Sub New()
        ' The theme is assigned in the constructor, so every instance starts with this named theme
        ' unless it is replaced later.
        Theme = "TortenixXamDataGrid"
    End Sub

    ''' <summary>
    ''' Shadows hides any base member with the same name while still satisfying
    ''' INotifyPropertyChanged.
    ''' </summary>
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Holds the serialized customization text that SaveFilter produces and LoadFilter consumes; it
    ''' defaults to Nothing.
    ''' </summary>
    Public Shared ReadOnly FilterStringProperty As DependencyProperty =
  DependencyProperty.Register(
      "FilterString",
      GetType(String),
      GetType(TortenixDataGrid),
      New UIPropertyMetadata(Nothing, AddressOf OnFilterStringChanged))

    Public Property FilterString As String
        Get
            Return GetValue(FilterStringProperty)
        End Get
        Set(value As String)
            SetValue(FilterStringProperty, value)
        End Set
    End Property

    Private Shared Sub OnFilterStringChanged(
  d As DependencyObject,
  e As DependencyPropertyChangedEventArgs)

        Dim obj = DirectCast(d, TortenixDataGrid)
        Dim oldValue = CStr(e.OldValue)
        Dim newValue = CStr(e.NewValue)

        obj.OnFilterStringChanged(oldValue, newValue)
    End Sub

    ''' <summary>
    ''' This is an empty hook whose overrides run on every FilterString change, including the write
    ''' made by OnSaveFilterChanged.
    ''' </summary>
    Protected Overridable Sub OnFilterStringChanged(oldFilterString As String, newFilterString As String)
    End Sub


    Public Shared ReadOnly LoadFilterProperty As DependencyProperty =
  DependencyProperty.Register(
      "LoadFilter",
      GetType(Boolean),
      GetType(TortenixDataGrid),
      New UIPropertyMetadata(
          False, AddressOf OnLoadFilterChanged))

    Public Property LoadFilter As Boolean
        Get
            Return GetValue(LoadFilterProperty)
        End Get
        Set(value As Boolean)
            SetValue(LoadFilterProperty, value)
        End Set
    End Property

    Private Shared Sub OnLoadFilterChanged(
  d As DependencyObject,
  e As DependencyPropertyChangedEventArgs)

        Dim obj = DirectCast(d, TortenixDataGrid)
        Dim oldValue = CBool(e.OldValue)
        Dim newValue = CBool(e.NewValue)

        obj.OnLoadFilterChanged(oldValue, newValue)
    End Sub

    Protected Overridable Sub OnLoadFilterChanged(oldLoadFilter As Boolean, newLoadFilter As Boolean)
        ' In VB string comparison, Nothing equals "", so both a null and an empty FilterString
        ' skip loading.
        If (newLoadFilter AndAlso FilterString <> "") Then
            Me.LoadCustomizations(FilterString, Infragistics.Windows.DataPresenter.CustomizationType.None)
        End If
    End Sub


    Public Shared ReadOnly SaveFilterProperty As DependencyProperty =
  DependencyProperty.Register(
      "SaveFilter",
      GetType(Boolean),
      GetType(TortenixDataGrid),
      New UIPropertyMetadata(
          False, AddressOf OnSaveFilterChanged))

    Public Property SaveFilter As Boolean
        Get
            Return GetValue(SaveFilterProperty)
        End Get
        Set(value As Boolean)
            SetValue(SaveFilterProperty, value)
        End Set
    End Property

    Private Shared Sub OnSaveFilterChanged(
  d As DependencyObject,
  e As DependencyPropertyChangedEventArgs)

        Dim obj = DirectCast(d, TortenixDataGrid)
        Dim oldValue = CBool(e.OldValue)
        Dim newValue = CBool(e.NewValue)

        obj.OnSaveFilterChanged(oldValue, newValue)
    End Sub

    Protected Overridable Sub OnSaveFilterChanged(oldSaveFilter As Boolean, newSaveFilter As Boolean)
        If (newSaveFilter) Then
            ' Writing through the property setter fires FilterString's own change callback and
            ' updates any binding on FilterString.
            Me.FilterString = Me.SaveCustomizations(True)
        End If
    End Sub

End Class
