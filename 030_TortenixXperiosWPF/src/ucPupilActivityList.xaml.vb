' Gives a parent three WPF dependency properties to set or bind: Data (a sequence of pupil
' activity view models), DataGridUID (a string) and AcademicYearFilterVisibility. Each property is
' registered with a shared change callback. The callback casts the changed object back to this
' control and hands the old and new values to an instance method. That method raises
' INotifyPropertyChanged.PropertyChanged with the property's name. Listeners to that event are
' therefore told about every change, whether it came from code or from a binding.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Windows
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.ViewModels

'''<summary>
'''Interaction logic for ucPupilActivityList.xaml
'''</summary>
Partial Public Class ucPupilActivityList
    Inherits UserControlBaseView
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Public Sub New()
        MyBase.New
        
        '''Initializes this control
        Me.InitializeComponent
        
    End Sub


    ''' <summary>
    ''' The default is Nothing, so Data reads Nothing until a parent sets or binds it. WPF calls
    ''' OnDataChanged only when the effective value actually differs, so assigning the same
    ''' collection again raises no event.
    ''' </summary>
    Public Shared ReadOnly DataProperty As DependencyProperty = _
        DependencyProperty.Register( _
            "Data", _
            GetType(IEnumerable(Of IPupilActivityViewModel)), _
            GetType(ucPupilActivityList), _
            New FrameworkPropertyMetadata( _
                Nothing, _
                New PropertyChangedCallback(AddressOf OnDataChanged)))

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property Data() As IEnumerable(Of IPupilActivityViewModel)
        Get
            ' A stored Nothing casts to Nothing. Any other stored value already passed WPF's type
            ' check against the registered type on SetValue, so this cast does not fail.
            Return CType(Me.GetValue(ucPupilActivityList.DataProperty), IEnumerable(Of IPupilActivityViewModel))
        End Get
        Set(ByVal value As IEnumerable(Of IPupilActivityViewModel))
            Me.SetValue(ucPupilActivityList.DataProperty, value)
        End Set
    End Property

    Private Shared Sub OnDataChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim Label As ucPupilActivityList = CType(d, ucPupilActivityList)
        ' Label.Data reads the effective value, which inside the callback is the same as
        ' e.NewValue.
        Label.DataChanged( _
            CType(e.OldValue, IEnumerable(Of IPupilActivityViewModel)), _
            Label.Data)
    End Sub

    Private Sub DataChanged(ByVal oldValue As IEnumerable(Of IPupilActivityViewModel), ByVal newValue As IEnumerable(Of IPupilActivityViewModel))
        ' Neither argument is used. Only the name "Data" is reported, so a listener must read the
        ' property again to get the new sequence.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Data"))
    End Sub


    ''' <summary>
    ''' Registered with a Nothing default. The change callback fires only when the string actually
    ''' changes.
    ''' </summary>
    Public Shared ReadOnly DataGridUIDProperty As DependencyProperty = _
        DependencyProperty.Register( _
            "DataGridUID", _
            GetType(String), _
            GetType(ucPupilActivityList), _
            New FrameworkPropertyMetadata( _
                Nothing, _
                New PropertyChangedCallback(AddressOf OnDataGridUIDChanged)))

    Public Property DataGridUID() As String
        Get
            Return CType(Me.GetValue(ucPupilActivityList.DataGridUIDProperty), String)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ucPupilActivityList.DataGridUIDProperty, value)
        End Set
    End Property

    Private Shared Sub OnDataGridUIDChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ListBox As ucPupilActivityList = CType(d, ucPupilActivityList)
        ListBox.DataGridUIDChanged( _
            CType(e.OldValue, String), _
            ListBox.DataGridUID)
    End Sub

    Private Sub DataGridUIDChanged(ByVal oldValue As String, ByVal newValue As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DataGridUID"))
    End Sub


    ''' <summary>
    ''' The default is Visibility.Collapsed, so the property reads Collapsed until a parent sets it.
    ''' Going from Collapsed to Visible fires the callback once, and setting Visible again fires
    ''' nothing.
    ''' </summary>
    Public Shared ReadOnly AcademicYearFilterVisibilityProperty As DependencyProperty = _
        DependencyProperty.Register( _
            "AcademicYearFilterVisibility", _
            GetType(Visibility), _
            GetType(ucPupilActivityList), _
            New FrameworkPropertyMetadata( _
                Visibility.Collapsed, _
                New PropertyChangedCallback(AddressOf OnAcademicYearFilterVisibilityChanged)))

    Public Property AcademicYearFilterVisibility() As Visibility
        Get
            ' Unboxes the stored enum value. WPF rejects values of any other type at SetValue, so
            ' the cast cannot fail.
            Return CType(Me.GetValue(ucPupilActivityList.AcademicYearFilterVisibilityProperty), Visibility)
        End Get
        Set(ByVal value As Visibility)
            Me.SetValue(ucPupilActivityList.AcademicYearFilterVisibilityProperty, value)
        End Set
    End Property

    Private Shared Sub OnAcademicYearFilterVisibilityChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ListBox As ucPupilActivityList = CType(d, ucPupilActivityList)
        ListBox.AcademicYearFilterVisibilityChanged( _
            CType(e.OldValue, Visibility), _
           ListBox.AcademicYearFilterVisibility)
    End Sub

    ''' <summary>
    ''' Like the other change handlers, it ignores the old and new values and reports only the
    ''' property name.
    ''' </summary>
    Private Sub AcademicYearFilterVisibilityChanged(ByVal oldValue As Visibility, ByVal newValue As Visibility)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AcademicYearFilterVisibility"))
    End Sub

End Class
