Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Imports ComponentModel = System.ComponentModel

Partial Public Class ucFileName
    Inherits UserControl

    Implements ComponentModel.INotifyPropertyChanged
#Region "INotifyPropertyChanged Implementation"

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

    Public Sub New()
        InitializeComponent()
        ' Only the inner grid gets this control as its data context. The control's own DataContext
        ' stays inherited, so a consumer's bindings on these properties still resolve against the
        ' consumer's view model.
        LayoutRootGrid.DataContext = Me
    End Sub

#Region "Dependency Properties"

#Region "InitialDirectory Dependency Property"
    ''' <summary>
    ''' The <see cref="InitialDirectory" /> property's name.
    ''' </summary>
    Public Const InitialDirectoryPropertyName As String = "InitialDirectory"

    Public Shared ReadOnly InitialDirectoryProperty As DependencyProperty = DependencyProperty.Register(
        InitialDirectoryPropertyName,
        GetType(String),
        GetType(ucFileName),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnInitialDirectoryChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="InitialDirectory"/>.
    ''' </summary>
    Public Property InitialDirectory As String
        Get
            Return GetValue(InitialDirectoryProperty)
        End Get
        Set(value As String)
            SetValue(InitialDirectoryProperty, value)
        End Set
    End Property

    Private Shared Sub OnInitialDirectoryChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucFileName).InitialDirectoryChanged(e.OldValue, CType(d, ucFileName).InitialDirectory)

    End Sub

    Private Sub InitialDirectoryChanged(oldText As String, newText As String)

        ' This code is called when the InitialDirectory dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(InitialDirectoryPropertyName))

    End Sub

#End Region

#Region "FileName Dependency Property"

    ''' <summary>
    ''' The <see cref="FileName" /> property's name.
    ''' </summary>
    Public Const FileNamePropertyName As String = "FileName"

    Public Shared ReadOnly FileNameProperty As DependencyProperty = DependencyProperty.Register(
        FileNamePropertyName,
        GetType(String),
        GetType(ucFileName),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnFileNameChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="FileName"/>.
    ''' </summary>
    Public Property FileName As String
        Get
            Return GetValue(FileNameProperty)
        End Get
        Set(value As String)
            SetValue(FileNameProperty, value)
        End Set
    End Property

    Private Shared Sub OnFileNameChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucFileName).FileNameChanged(e.OldValue, CType(d, ucFileName).FileName)

    End Sub

    ''' <summary>
    ''' This runs on every change of the effective value, from markup, a binding or code. WPF skips
    ''' the callback when the value is set to what it already holds.
    ''' </summary>
    Private Sub FileNameChanged(oldText As String, newText As String)

        ' This code is called when the FileName dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(FileNamePropertyName))

    End Sub

#End Region


#Region "FullFileName Dependency Property"

    ''' <summary>
    ''' The <see cref="FullFileName" /> property's name.
    ''' </summary>
    Public Const FullFileNamePropertyName As String = "FullFileName"

    Public Shared ReadOnly FullFileNameProperty As DependencyProperty = DependencyProperty.Register(
        FullFileNamePropertyName,
        GetType(String),
        GetType(ucFileName),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnFullFileNameChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="FullFileName"/>.
    ''' </summary>
    Public Property FullFileName As String
        Get
            Return GetValue(FullFileNameProperty)
        End Get
        Set(value As String)
            SetValue(FullFileNameProperty, value)
        End Set
    End Property

    Private Shared Sub OnFullFileNameChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucFileName).FullFileNameChanged(e.OldValue, CType(d, ucFileName).FullFileName)

    End Sub

    Private Sub FullFileNameChanged(oldText As String, newText As String)

        ' This code is called when the FullFileName dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(FullFileNamePropertyName))

    End Sub

#End Region


#Region "FileFilter Dependency Property"

    ''' <summary>
    ''' The <see cref="FileFilter" /> property's name.
    ''' </summary>
    Public Const FileFilterPropertyName As String = "FileFilter"

    ''' <summary>
    ''' The value must use the dialog's Filter syntax of description and pattern pairs separated by
    ''' "|", for example "CSV (*.csv)|*.csv". A malformed value throws when the button is clicked.
    ''' </summary>
    Public Shared ReadOnly FileFilterProperty As DependencyProperty = DependencyProperty.Register(
        FileFilterPropertyName,
        GetType(String),
        GetType(ucFileName),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnFileFilterChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="FileFilter"/>.
    ''' </summary>
    Public Property FileFilter As String
        Get
            Return GetValue(FileFilterProperty)
        End Get
        Set(value As String)
            SetValue(FileFilterProperty, value)
        End Set
    End Property

    Private Shared Sub OnFileFilterChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucFileName).FileFilterChanged(e.OldValue, CType(d, ucFileName).FileFilter)

    End Sub

    Private Sub FileFilterChanged(oldText As String, newText As String)

        ' This code is called when the FileFilter dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(FileFilterPropertyName))

    End Sub

#End Region

#Region "NewFileSelected Dependency Property"

    ''' <summary>
    ''' The <see cref="NewFileSelected" /> property's name.
    ''' </summary>
    Public Const NewFileSelectedPropertyName As String = "NewFileSelected"

    ''' <summary>
    ''' The default is False. Inside this control only a completed pick sets it, and only to True.
    ''' </summary>
    Public Shared ReadOnly NewFileSelectedProperty As DependencyProperty = DependencyProperty.Register(
        NewFileSelectedPropertyName,
        GetType(Boolean),
        GetType(ucFileName),
        New FrameWorkPropertyMetadata(False, AddressOf OnNewFileSelectedChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="NewFileSelected"/>.
    ''' </summary>
    Public Property NewFileSelected As Boolean
        Get
            Return Me.GetValue(NewFileSelectedProperty)
        End Get
        Set(value As Boolean)
            Me.SetValue(NewFileSelectedProperty, value)
        End Set
    End Property

    Private Shared Sub OnNewFileSelectedChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucFileName).NewFileSelectedChanged(e.OldValue, CType(d, ucFileName).NewFileSelected)

    End Sub

    Private Sub NewFileSelectedChanged(oldValue As Boolean, newValue As Boolean)

        ' This code is called when the NewFileSelected dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NewFileSelectedPropertyName))

    End Sub

#End Region

#Region "ButtonCommand Dependency Property"

    ''' <summary>
    ''' The <see cref="ButtonCommand" /> property's name.
    ''' </summary>
    Public Const ButtonCommandPropertyName As String = "ButtonCommand"

#End Region

#End Region


    Private m_ButtonCommand As Object

    Public ReadOnly Property ButtonCommand() As Object
        Get
            Dim Factory As ICommandFactory
            ' The command is created on first read and cached for the life of this control, so the
            ' factory is resolved at most once per instance.
            If m_ButtonCommand Is Nothing Then
                Factory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ButtonCommand = Factory.CreateCommandInstance(AddressOf ButtonCommandExecute, AddressOf ButtonCommandCanExecute)
            End If
            Return m_ButtonCommand
        End Get
    End Property
    Private Function ButtonCommandCanExecute(ByVal Param As Object) As Boolean
        ' Always True, so the browse button is never disabled.
        ButtonCommandCanExecute = True
    End Function
    ''' <summary>
    ''' Param is ignored, so every button bound to this command opens the same dialog.
    ''' </summary>
    Private Sub ButtonCommandExecute(ByVal Param As Object)

        ' A new dialog is made on each click. Only FileFilter and InitialDirectory are passed in,
        ' and the current FileName is not.
        With New OpenFileDialog
            .Filter = FileFilter
            .InitialDirectory = InitialDirectory
            ' Cancel returns False and leaves all three properties as they were.
            If .ShowDialog() Then
                ' SafeFileName holds the name and extension only, while FullFileName gets the
                ' whole path. For C:\Data\report.csv this gives "report.csv" and
                ' "C:\Data\report.csv".
                Me.FileName = .SafeFileName
                Me.FullFileName = .FileName
                ' This is set last, so anything reacting to the flag sees FileName and
                ' FullFileName already updated. It is never reset to False here. While it stays
                ' True, a later pick raises no change for this property, so the consumer must set
                ' it back to False to notice the next one.
                Me.NewFileSelected = True
            End If
        End With

    End Sub

End Class
