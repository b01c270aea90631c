' Backs a save dialog for a report or label design, exposing bindable properties that the XAML
' reads through INotifyPropertyChanged. Four destination flags (clipboard, default file, chosen
' folder, custom definition) and two custom sub-options switch each other off in their setters,
' and each setter re-raises the derived Visibility properties that depend on it. When the control
' becomes visible it seeds the name and default option from the parent's view model. The folder
' button fills SaveLocation from a file dialog, and the save button reads the flags in a fixed
' order to decide where the serialiser writes the design.
Imports System.Reflection
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports Tortenix.ViewModels
Imports Microsoft.Win32
Imports Tortenix.Core.ViewModels

Namespace ReportDesignControls
Public Class ucSaveDefinitionAs
    Implements INotifyPropertyChanged
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Reads the view model from the parent element's DataContext through late binding. It returns
    ''' Nothing until the control has a parent, and the cast throws if the DataContext holds another
    ''' type. The click handlers use it without a Nothing check, so they assume the control already
    ''' sits inside a parent.
    ''' </summary>
    Private ReadOnly Property vmInsightDocument As InsightDocumentReportViewModel
        Get
            If Parent Is Nothing Then Return Nothing
            Return CType(CObj(Parent).DataContext, InsightDocumentReportViewModel)
        End Get
    End Property

    Public ReadOnly Property SaveToDefaultText As String
        Get
            ' The caption is computed on each read, and no change notification is ever raised for
            ' it, so a binding picks it up once.
            If Bootstrapper.UseVisualStudioVersionReports Then
                Return "Save as Standard IDE Report"
            Else
                Return "Save as Customised Report"
            End If
        End Get
    End Property

    Private m_DefinitionName As String = ""
    Public Property DefinitionName As String
        Get
            Return m_DefinitionName
        End Get
        Set(value As String)
            m_DefinitionName = value
            NotifyPropertyChanged("DefinitionName")
        End Set
    End Property

    Private m_SaveToClipboard As Boolean = False
    Public Property SaveToClipboard As Boolean
        Get
            Return m_SaveToClipboard
        End Get
        Set(value As Boolean)
            m_SaveToClipboard = value
            NotifyPropertyChanged("SaveToClipboard")
            ' Setting a flag True clears its siblings, while setting one False cascades nothing,
            ' so the mutual setter calls cannot recurse endlessly. Unlike the other options, this
            ' one leaves SaveToDefault as it is; btnSave_Click tests SaveToClipboard first, so it
            ' still wins if both are True.
            If value Then
                SaveToSpecifiedLocation = False
                SaveToCustomDefinition = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so the default destination is selected before the user chooses anything;
    ''' IsVisibleChanged may force it True again.
    ''' </summary>
    Private m_SaveToDefault As Boolean = True
    Public Property SaveToDefault As Boolean
        Get
            Return m_SaveToDefault
        End Get
        Set(value As Boolean)
            m_SaveToDefault = value
            NotifyPropertyChanged("SaveToDefault")
            If value Then
                SaveToClipboard = False
                SaveToSpecifiedLocation = False
                SaveToCustomDefinition = False
            End If
        End Set
    End Property

    Private m_SaveToSpecifiedLocation As Boolean = False
    Public Property SaveToSpecifiedLocation As Boolean
        Get
            Return m_SaveToSpecifiedLocation
        End Get
        Set(value As Boolean)
            m_SaveToSpecifiedLocation = value
            NotifyPropertyChanged("SaveToSpecifiedLocation")
            ' SaveLocationVisible is derived from this flag, so its notification is raised here as
            ' well.
            NotifyPropertyChanged("SaveLocationVisible")
            If value Then
                SaveToDefault = False
                SaveToClipboard = False
                SaveToCustomDefinition = False
            End If
        End Set
    End Property

    Private m_FileName As String
    Public Property FileName As String
        Get
            Return m_FileName
        End Get
        Set(value As String)
            m_FileName = value
            NotifyPropertyChanged("FileName")
        End Set
    End Property

    Private m_SaveToCustomDefinition As Boolean = False
    Public Property SaveToCustomDefinition As Boolean
        Get
            Return m_SaveToCustomDefinition
        End Get
        Set(value As Boolean)
            m_SaveToCustomDefinition = value
            NotifyPropertyChanged("SaveToCustomDefinition")
            ' Three Visibility properties read this flag, so each is re-raised here; the Existing
            ' and NewVariation ones also depend on the sub-option flags below.
            NotifyPropertyChanged("ExistingVisible")
            NotifyPropertyChanged("NewVariationNameVisible")
            NotifyPropertyChanged("CustomDefinitionOptionsVisible")
            If value Then
                SaveToDefault = False
                SaveToClipboard = False
                SaveToSpecifiedLocation = False
            End If
        End Set
    End Property

    Private m_SaveLocation As String = ""
    Public Property SaveLocation As String
        Get
            Return m_SaveLocation
        End Get
        Set(value As String)
            m_SaveLocation = value
            NotifyPropertyChanged("SaveLocation")
        End Set
    End Property

    Private m_SaveAsExisting As Boolean = True
    Public Property SaveAsExisting As Boolean
        Get
            Return m_SaveAsExisting
        End Get
        Set(value As Boolean)
            m_SaveAsExisting = value
            NotifyPropertyChanged("SaveAsExisting")
            NotifyPropertyChanged("ExistingVisible")
            ' Clearing SaveAsNewVariation through its setter also re-raises
            ' NewVariationNameVisible, so both panels update together.
            If value Then
                SaveAsNewVariation = False
            End If
        End Set
    End Property

    Private m_Existing As List(Of String)
    Public Property Existing As List(Of String)
        Get
            ' Filled lazily on the first read when nothing has been assigned. The setter replaces
            ' the list and notifies, but changes made to the returned list itself raise no
            ' notification.
            If m_Existing Is Nothing Then
                m_Existing = New List(Of String)
                m_Existing.Add("fff")
                m_Existing.Add("eeee")
                m_Existing.Add("jyj")
                m_Existing.Add("thythythj")
            End If
            Return m_Existing
        End Get
        Set(value As List(Of String))
            m_Existing = value
            NotifyPropertyChanged("Existing")
        End Set
    End Property


    Private m_SaveAsNewVariation As Boolean = False
    Public Property SaveAsNewVariation As Boolean
        Get
            Return m_SaveAsNewVariation
        End Get
        Set(value As Boolean)
            m_SaveAsNewVariation = value
            NotifyPropertyChanged("SaveAsNewVariation")
            NotifyPropertyChanged("NewVariationNameVisible")
            ' Mirror of SaveAsExisting: the two sub-options exclude each other, and
            ' SaveAsExisting's setter re-raises ExistingVisible.
            If value Then SaveAsExisting = False
        End Set
    End Property

    Private m_NewVariationName As String = ""
    Public Property NewVariationName As String
        Get
            Return m_NewVariationName
        End Get
        Set(value As String)
            m_NewVariationName = value
            NotifyPropertyChanged("NewVariationName")
        End Set
    End Property

    ''' <summary>
    ''' Stays False until IsVisibleChanged sets it from whether the document already has a design
    ''' file.
    ''' </summary>
    Private m_SaveToDefaultEnabled As Boolean
    Public Property SaveToDefaultEnabled As Boolean
        Get
            Return m_SaveToDefaultEnabled
        End Get
        Set(value As Boolean)
            m_SaveToDefaultEnabled = value
            NotifyPropertyChanged("SaveToDefaultEnabled")
        End Set
    End Property

    ''' <summary>
    ''' Hidden rather than Collapsed keeps the element's layout space reserved, so the dialog does
    ''' not resize when options change; the same holds for the Visibility properties below.
    ''' </summary>
    Public ReadOnly Property SaveLocationVisible As _
        Windows.Visibility

        Get
            If SaveToSpecifiedLocation Then
                Return Windows.Visibility.Visible
            Else
                Return Windows.Visibility.Hidden
            End If
        End Get
    End Property

    Public ReadOnly Property ExistingVisible As _
    Windows.Visibility

        Get
            ' Visible only when both the custom destination and the existing-definition sub-option
            ' are chosen; either setter raises this property's notification.
            If SaveToCustomDefinition AndAlso
                SaveAsExisting Then
                Return Windows.Visibility.Visible
            Else
                Return Windows.Visibility.Hidden
            End If
        End Get
    End Property

    Public ReadOnly Property NewVariationNameVisible As _
    Windows.Visibility

        Get
            If SaveToCustomDefinition AndAlso
                SaveAsNewVariation Then
                Return Windows.Visibility.Visible
            Else
                Return Windows.Visibility.Hidden
            End If
        End Get
    End Property

    Public ReadOnly Property CustomDefinitionOptionsVisible As _
    Windows.Visibility

        Get
            If SaveToCustomDefinition Then
                Return Windows.Visibility.Visible
            Else
                Return Windows.Visibility.Hidden
            End If
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The name passed must match the bound property's name exactly, because WPF bindings match on
    ''' that string. The setters raise it even when the value is unchanged.
    ''' </summary>
    Protected Friend Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub btnSaveLocation_Click(sender As Object, e As Windows.RoutedEventArgs)

        Dim fd As OpenFileDialog = New OpenFileDialog()

        ' In IDE-report mode, an existing design file opens the dialog at its own folder, and a
        ' new design starts under the framework folder found from the assembly path. Otherwise the
        ' dialog starts in the application data Definitions folder.
        If Bootstrapper.UseVisualStudioVersionReports Then
            If vmInsightDocument.DesignFileName = "" Then
                Dim asbCurrent As Assembly
                asbCurrent = System.Reflection.Assembly.GetExecutingAssembly()
                ' Lowercased so the search for "\tortenix.framework" ignores case. For example
                ' "c:\src\tortenix.framework\bin" gives "c:\src\Tortenix.Framework". If the text
                ' is absent, the dialog starts in the assembly's folder.
                Dim dirInsight As String = Path.GetDirectoryName(asbCurrent.Location).ToLower
                Dim FrameworkIndex As Integer = dirInsight.LastIndexOf("\tortenix.framework")
                Dim dirFramework As String = dirInsight
                If FrameworkIndex >= 0 Then
                    dirFramework = Mid(dirInsight, 1, FrameworkIndex) & "\Tortenix.Framework"
                End If
                fd.InitialDirectory = dirFramework
                ' The extension offered here is .rptx, whatever the document type.
                fd.FileName = DefinitionName & ".rptx"
            Else
                fd.InitialDirectory = System.IO.Path.GetDirectoryName(vmInsightDocument.DesignFileName)
                fd.FileName = System.IO.Path.GetFileName(vmInsightDocument.DesignFileName)
            End If
        Else
            ' Example: "...\Tortenix\Insight" & "\Definitions\". GetApplicationDataFolder returns
            ' no trailing separator.
            fd.InitialDirectory =
            GetApplicationDataFolder("Insight") & "\Definitions\"
            fd.FileName = DefinitionName & ".rptx"

        End If

        fd.Filter = "rptx files (*.rptx)|*.rptx|All files (*.*)|*.*"
        fd.FilterIndex = 1
        ' CheckFileExists False lets the user type a name that does not exist yet.
        fd.CheckFileExists = False
        ' ShowDialog returns a nullable Boolean, and GetValueOrDefault turns a cancel or no result
        ' into False. Only the folder of the chosen path is kept; the typed file name is dropped,
        ' and the name comes from DefinitionName at save time.
        If fd.ShowDialog().GetValueOrDefault() Then
            SaveLocation = Path.GetDirectoryName(fd.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Under a debugger, returns the executing assembly's folder. Otherwise returns
    ''' LocalApplicationData\Tortenix\ProductName.
    ''' </summary>
    Public Shared Function GetApplicationDataFolder(ProductName As String) _
               As String
        Dim answer As String
        Dim Debugging As Boolean = Debugger.IsAttached
        If Debugging Then     '//  debugging
            answer = Path.GetDirectoryName _
                (System.Reflection.Assembly.GetExecutingAssembly.Location)
        Else
            answer = Environment.GetFolderPath _
            (Environment.SpecialFolder.LocalApplicationData) &
                    "\Tortenix\" & ProductName
        End If
        Return answer
    End Function

    Private Sub btnSave_Click(sender As Object, e As Windows.RoutedEventArgs)

        ' The destination flags are tested in the order clipboard, default, then everything else,
        ' so the first True flag decides. The final branch covers both SaveToSpecifiedLocation and
        ' SaveToCustomDefinition.
        If SaveToClipboard Then
            Dim R As New ReportSerialiser
            Select Case vmInsightDocument.TortenixDocumentType
                Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
                    R.SaveDesign("", vmInsightDocument.Design)

                Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Label

            End Select

          ElseIf SaveToDefault Then                       '// overwrite existing;
            ' The default save writes only when IDE-report mode is on and the document already has
            ' a file; in every other case this branch does nothing.
            If Bootstrapper.UseVisualStudioVersionReports AndAlso vmInsightDocument.DesignFileName <> "" Then
                FileName = vmInsightDocument.DesignFileName
                Dim FI As New IO.FileInfo(FileName)
                If FI.Exists Then
                    Dim FA As FileAttributes = IO.File.GetAttributes(FileName)
                    ' Nothing converts to zero for the enum, so this tests whether the ReadOnly
                    ' bit is set. The bit is cleared so that the overwrite is not refused, and all
                    ' other attribute bits are kept.
                    If (FA And FileAttributes.ReadOnly) <> Nothing Then
                        FA = FA And Not FileAttributes.ReadOnly
                        File.SetAttributes(FileName, FA)
                    End If
                End If
                Dim S As New ReportSerialiser
                S.SaveDesign(FileName, vmInsightDocument.Design)
                ' Stores the path again so that later default saves target the same file.
                vmInsightDocument.DesignFileName = FileName
            Else
            End If
        Else
            Dim FullName As String
            Try
                FullName = ""
                Select Case vmInsightDocument.TortenixDocumentType
                    Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
                        ' The extension follows the design kind: a template gets .tplx, a
                        ' Listing layout .rptx, anything else .ltrx. Mid from Len-4 takes the
                        ' last five characters. For example "Sales.rptx" (10 chars) gives ".rptx"
                        ' and is kept as is, while "Sales" becomes "Sales.rptx".
                        If CType(vmInsightDocument.Design, InsightReportBase).isTemplate Then
                            If txtDefinitionName.Text.ToLower.IndexOf(".tplx") >= 0 AndAlso
                            Mid(DefinitionName.ToLower,
                                Len(DefinitionName) - 4) = ".tplx" Then
                                FullName = FullName & DefinitionName
                            Else
                                FullName = FullName & DefinitionName & ".tplx"
                            End If
                        Else
                            If vmInsightDocument.Design.ReportLayoutType = Tortenix.ViewModels.ReportLayoutTypeEnum.Listing Then
                                ' The Len guard keeps Mid's start at 1 or more, because Mid throws
                                ' when its start is below 1. For example, "A.rptx" has length 6,
                                ' so the start is 2 and the suffix ".rptx" is found.
                                If Len(txtDefinitionName.Text) > 4 AndAlso
                                Mid(DefinitionName.ToLower,
                                Len(txtDefinitionName.Text) - 4) = ".rptx" Then
                                    FullName = FullName & DefinitionName
                                Else
                                    FullName = FullName & DefinitionName & ".rptx"
                                End If
                            Else
                                If Len(DefinitionName) > 4 AndAlso
                                    Mid(txtDefinitionName.Text.ToLower,
                                    Len(DefinitionName) - 4) = ".ltrx" Then
                                    FullName = FullName & DefinitionName
                                Else
                                    FullName = FullName & DefinitionName & ".ltrx"
                                End If
                            End If
                        End If
                        ' A custom definition is serialised to bytes under the bare name with no
                        ' folder, and DesignFileName is not changed.
                        If SaveToCustomDefinition Then
                            Dim SER As New ReportSerialiser
                            Dim dd As Byte() = SER.SerialiseCustomDefinition(FullName, vmInsightDocument.Design)
                        Else
                            Dim di As New IO.DirectoryInfo(SaveLocation)
                            ' The target folder is created if it is missing, so a path that does
                            ' not exist yet can still be saved to.
                            If Not di.Exists Then di.Create()
                            FullName = SaveLocation & "\" & FullName
                            Dim S As New ReportSerialiser
                            S.SaveDesign(FullName, vmInsightDocument.Design)
                            ' The full path is stored here, including the folder.
                            vmInsightDocument.DesignFileName = FullName
                        End If
                    Case IInsightDocumentViewModel.TortenixDocumentTypeEnum.Label
                        ' Labels use the same guarded suffix test, with .lblx as the extension.
                        If Len(DefinitionName) > 4 AndAlso
                              Mid(DefinitionName.ToLower,
                              Len(DefinitionName) - 4) = ".lblx" Then
                            FullName = FullName & DefinitionName
                        Else
                            FullName = FullName & DefinitionName & ".lblx"
                        End If
                        If SaveToCustomDefinition Then

                        Else
                            Dim di As New IO.DirectoryInfo(SaveLocation)
                            If Not di.Exists Then di.Create()
                            FullName = SaveLocation & "\" & FullName
                        End If
                End Select

            Catch ex As Exception
                ' Any failure in naming, folder creation or serialisation is shown to the user and
                ' ends the save. Because DesignFileName is assigned after SaveDesign, a failed
                ' write leaves it unchanged.
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    Private Sub ucSaveDefinitionAs_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        If Not vmInsightDocument Is Nothing Then
            ' Each time the control is shown, the name is reset from the document. With no design
            ' file yet, the default option is disabled but still selected, and its setter clears
            ' the other destination flags.
            If e.NewValue = True Then
                DefinitionName = vmInsightDocument.DocumentName
                If vmInsightDocument.DesignFileName = "" Then
                    SaveToDefaultEnabled = False
                    SaveToDefault = True
                Else
                    SaveToDefaultEnabled = True
                End If
            Else

            End If
        End If
    End Sub
End Class
End Namespace
