Imports System.Windows
Imports System.Windows.Controls

Imports Infragistics.Documents.Excel

Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Imports ComponentModel = System.ComponentModel

Partial Public Class ucExcel
    Inherits UserControlBaseView

    Implements ComponentModel.INotifyPropertyChanged

#Region "INotifyPropertyChanged Implementation"

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

    Public Sub New()
        InitializeComponent()
        ' Only the inner grid gets this control as its data context. The control's own DataContext
        ' stays inherited, so bindings a consumer sets on the control still resolve against the
        ' consumer's view model.
        LayoutRootGrid.DataContext = Me
    End Sub

#Region "Dependency Properties"

#Region "FileName Dependency Property"

    ''' <summary>
    ''' The <see cref="FileName" /> property's name.
    ''' </summary>
    Public Const FileNamePropertyName As String = "FileName"

    Public Shared ReadOnly FileNameProperty As DependencyProperty = DependencyProperty.Register(
        FileNamePropertyName,
        GetType(String),
        GetType(ucExcel),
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

        CType(d, ucExcel).FileNameChanged(e.OldValue, CType(d, ucExcel).FileName)

    End Sub

    ''' <summary>
    ''' This runs on every change of the effective value, whether it comes from markup, a binding or
    ''' code. WPF skips the callback when the new value equals the old one, so no event is raised
    ''' then.
    ''' </summary>
    Private Sub FileNameChanged(oldText As String, newText As String)

        ' This code is called when the FileName dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(FileNamePropertyName))

    End Sub

#End Region

#Region "Heading Dependency Property"

    ''' <summary>
    ''' The <see cref="Heading" /> property's name.
    ''' </summary>
    Public Const HeadingPropertyName As String = "Heading"

    Public Shared ReadOnly HeadingProperty As DependencyProperty = DependencyProperty.Register(
        HeadingPropertyName,
        GetType(String),
        GetType(ucExcel),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnHeadingChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="Heading"/>.
    ''' </summary>
    Public Property Heading As String
        Get
            Return GetValue(HeadingProperty)
        End Get
        Set(value As String)
            SetValue(HeadingProperty, value)
        End Set
    End Property

    Private Shared Sub OnHeadingChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucExcel).HeadingChanged(e.OldValue, CType(d, ucExcel).Heading)

    End Sub

    Private Sub HeadingChanged(oldText As String, newText As String)

        ' This code is called when the Heading dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(HeadingPropertyName))

    End Sub

#End Region

#Region "ExcelWorkbook Dependency Property"

    ''' <summary>
    ''' The <see cref="ExcelWorkbook" /> property's name.
    ''' </summary>
    Public Const ExcelWorkbookPropertyName As String = "ExcelWorkbook"

    Public Shared ReadOnly ExcelWorkbookProperty As DependencyProperty = DependencyProperty.Register(
        ExcelWorkbookPropertyName,
        GetType(Workbook),
        GetType(ucExcel),
        New FrameWorkPropertyMetadata(Nothing, AddressOf OnExcelWorkbookChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="ExcelWorkbook"/>.
    ''' </summary>
    Public Property ExcelWorkbook As Workbook
        Get
            Return GetValue(ExcelWorkbookProperty)
        End Get
        Set(value As Workbook)
            SetValue(ExcelWorkbookProperty, value)
        End Set
    End Property

    Private Shared Sub OnExcelWorkbookChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucExcel).ExcelWorkbookChanged(e.OldValue, CType(d, ucExcel).ExcelWorkbook)

    End Sub

    Private Sub ExcelWorkbookChanged(oldValue As Workbook, newValue As Workbook)

        ' This code is called when the ExcelWorkbook dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ExcelWorkbookPropertyName))

    End Sub

#End Region

#Region "ShowMenu Dependency Property"

    ''' <summary>
    ''' The <see cref="ShowMenu" /> property's name.
    ''' </summary>
    Public Const ShowMenuPropertyName As String = "ShowMenu"

    Public Shared ReadOnly ShowMenuProperty As DependencyProperty = DependencyProperty.Register(
        ShowMenuPropertyName,
        GetType(Boolean),
        GetType(ucExcel),
        New FrameWorkPropertyMetadata(False, AddressOf OnShowMenuChanged))

    ''' <summary>
    ''' Gets or sets the <see cref="ShowMenu"/>.
    ''' </summary>
    Public Property ShowMenu As Boolean
        Get
            Return GetValue(ShowMenuProperty)
        End Get
        Set(value As Boolean)
            SetValue(ShowMenuProperty, value)
        End Set
    End Property

    Private Shared Sub OnShowMenuChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        CType(d, ucExcel).ShowMenuChanged(e.OldValue, CType(d, ucExcel).ShowMenu)

    End Sub

    Private Sub ShowMenuChanged(oldValue As Boolean, newValue As Boolean)

        ' This code is called when the ShowMenu dependency property
        ' is modified on the XAML markup.
        ' We raise PropertyChanged to keep bindings in sync

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ShowMenuPropertyName))

    End Sub

#End Region


#Region "ButtonCommand Dependency Property"

    ''' <summary>
    ''' The <see cref="ButtonCommand" /> property's name.
    ''' </summary>
    Public Const ButtonCommandPropertyName As String = "ButtonCommand"

#End Region

#End Region




#Region "Command Properties"

    Private m_ButtonCommand As Object

    Public ReadOnly Property ButtonCommand() As Object
        Get
            Dim Factory As ICommandFactory
            ' The command is created on first read and then cached for the life of this control,
            ' so the factory is resolved at most once per instance.
            If m_ButtonCommand Is Nothing Then
                Factory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ButtonCommand = Factory.CreateCommandInstance(AddressOf ButtonCommandExecute, AddressOf ButtonCommandCanExecute)
            End If
            Return m_ButtonCommand
        End Get
    End Property

    Private Function ButtonCommandCanExecute(ByVal Param As Object) As Boolean
        ' Always True, so the buttons stay enabled even when no workbook is loaded.
        ButtonCommandCanExecute = True
    End Function
    Private Sub ButtonCommandExecute(ByVal Param As Object)

        ' The parameter is compared as text. Nothing converts to an empty string and matches no
        ' case, so the command then does nothing. Any other unknown value is ignored the same way.
        Select Case CStr(Param)
            Case "ShowMenu"
                ' The toggle goes through the dependency property, so bindings and PropertyChanged
                ' both see it.
                Me.ShowMenu = Not Me.ShowMenu
            Case "Save"

                ' The dialog starts with FileName suggested and offers only .xlsx. FilterIndex
                ' counts from 1.
                Dim sfdFile As New Microsoft.Win32.SaveFileDialog
                With sfdFile
                    .FileName = Me.FileName
                    .Filter = "Excel (*.xlsx)|*.xlsx"
                    .FilterIndex = 1
                    ' ShowDialog returns a nullable Boolean. Cancel gives False, and no file is
                    ' written.
                    If Me.ExcelWorkbook IsNot Nothing AndAlso .ShowDialog() Then
                        ' ExcelWorkbook has to be set before "Save" runs. Without it no dialog
                        ' is shown and no file is written.
                        Me.ExcelWorkbook.Save(.FileName)
                    End If
                End With
        End Select

    End Sub

#End Region




End Class
