' Code-behind for a WPF save panel that writes the report design held in the parent's DataContext
' view model to one of several targets. Bound Boolean properties act as radio-style choices:
' setting one to True clears some or all of the others, and each setter raises PropertyChanged for
' itself and for the Visibility properties computed from it, so the XAML shows only the inputs
' that apply. When the panel becomes visible it prefills the name from the document and decides
' whether the default-save option can be offered. The browse button fills SaveLocation with a
' folder, and the save button picks one branch by testing the flags in a fixed order, writes
' through ReportSerialiser, and updates the document's DesignFileName after report file saves.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Namespace ReportDesignControls
''' <summary>
''' Interaction logic for ucSaveDefinitionAs.xaml
''' </summary>
Partial Public Class ucSaveDefinitionAs
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Reads DataContext from the logical Parent through late binding and casts it to the report
    ''' view model; before the control has a parent it returns Nothing. Every handler below reaches
    ''' the document through this property, so the parent's DataContext must be that view model when
    ''' they run.
    ''' </summary>
    Private ReadOnly Property vmInsightDocument As Tortenix.Xperios.ViewModels.InsightDocumentReportViewModel
        Get
            If Me.Parent Is Nothing Then
                Return Nothing
            Else
                Return CType(CObj(Me.Parent).DataContext, Tortenix.Xperios.ViewModels.InsightDocumentReportViewModel)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the default-save option, chosen by the same Bootstrapper flag that makes the
    ''' save and browse handlers work from the design file and the framework folder.
    ''' </summary>
    Public ReadOnly Property SaveToDefaultText As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.UseVisualStudioVersionReports Then
                Return "Save as Standard IDE Report"
            Else
                Return "Save as Customised Report"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Prefilled from the document name each time the control becomes visible; btnSave_Click
    ''' appends the file extension when the name lacks it.
    ''' </summary>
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
            ' Selecting the clipboard clears the specified-location and custom-definition options
            ' but leaves SaveToDefault as it is; btnSave_Click tests SaveToClipboard first, so the
            ' clipboard branch runs even if the default flag is still set.
            If value = True Then
                Me.SaveToSpecifiedLocation = False
                Me.SaveToCustomDefinition = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' True by default, so a newly created panel starts with the default-save option selected.
    ''' </summary>
    Private m_SaveToDefault As Boolean = True
    Public Property SaveToDefault As Boolean
        Get
            Return m_SaveToDefault
        End Get
        Set(value As Boolean)
            m_SaveToDefault = value
            NotifyPropertyChanged("SaveToDefault")
            ' Setting True clears the three other targets. Each is cleared through its setter with
            ' False, which raises notifications but cascades no further, so the mutual updates
            ' stop after one level.
            If value = True Then
                Me.SaveToClipboard = False
                Me.SaveToSpecifiedLocation = False
                Me.SaveToCustomDefinition = False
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
            ' SaveLocationVisible is computed from this flag, so its change must be announced here
            ' for the folder input to show or hide.
            NotifyPropertyChanged("SaveLocationVisible")
            If value = True Then
                Me.SaveToDefault = False
                Me.SaveToClipboard = False
                Me.SaveToCustomDefinition = False
            End If
        End Set
    End Property
    Private m_FileName As String
    ''' <summary>
    ''' Set only by the default-save branch of btnSave_Click, to the document's design file path.
    ''' </summary>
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
            ' Announces the three Visibility properties computed from this flag; any new property
            ' that reads it needs a notification added here.
            NotifyPropertyChanged("ExistingVisible")
            NotifyPropertyChanged("NewVariationNameVisible")
            NotifyPropertyChanged("CustomDefinitionOptionsVisible")
            If value = True Then
                Me.SaveToDefault = False
                Me.SaveToClipboard = False
                Me.SaveToSpecifiedLocation = False
            End If
        End Set
    End Property
    Private m_SaveLocation As String = ""
    ''' <summary>
    ''' Holds a folder only, filled by btnSaveLocation_Click; btnSave_Click creates it when missing
    ''' and joins it to the file name with a backslash.
    ''' </summary>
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
            ' With custom definitions, this and SaveAsNewVariation act as a pair: setting either
            ' True clears the other, and the pair drives ExistingVisible and
            ' NewVariationNameVisible.
            m_SaveAsExisting = value
            NotifyPropertyChanged("SaveAsExisting")
            NotifyPropertyChanged("ExistingVisible")
            If value = True Then
                Me.SaveAsNewVariation = False
            End If
        End Set
    End Property
    Private m_Existing As List(Of String)
    Public Property Existing As List(Of String)
        Get
            ' The getter fills a fixed four-entry list the first time it is read while no list has
            ' been assigned; that creation raises no notification, whereas the setter does.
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
            If value = True Then
                Me.SaveAsExisting = False
            End If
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
    Private m_SaveToDefaultEnabled As Boolean
    ''' <summary>
    ''' Whether the default-save option can be picked; the IsVisibleChanged handler sets it from
    ''' whether the document already has a design file.
    ''' </summary>
    Public Property SaveToDefaultEnabled As Boolean
        Get
            Return m_SaveToDefaultEnabled
        End Get
        Set(value As Boolean)
            m_SaveToDefaultEnabled = value
            NotifyPropertyChanged("SaveToDefaultEnabled")
        End Set
    End Property
    Public ReadOnly Property SaveLocationVisible As Visibility
        Get
            If Me.SaveToSpecifiedLocation Then
                Return Visibility.Visible
            Else
                ' Visibility.Hidden keeps the element's layout space, so showing or hiding the
                ' folder input does not shift the rest of the panel.
                Return Visibility.Hidden
            End If
        End Get
    End Property
    Public ReadOnly Property ExistingVisible As Visibility
        Get
            ' Both flags must hold. With the defaults (SaveToCustomDefinition False,
            ' SaveAsExisting True) this gives Hidden; choosing the custom-definition target makes
            ' it Visible.
            If Me.SaveToCustomDefinition AndAlso Me.SaveAsExisting Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property
    Public ReadOnly Property NewVariationNameVisible As Visibility
        Get
            ' The two setters keep SaveAsExisting and SaveAsNewVariation from both being True, so
            ' at most one of the existing list and the new-name input is shown.
            If Me.SaveToCustomDefinition AndAlso Me.SaveAsNewVariation Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property
    Public ReadOnly Property CustomDefinitionOptionsVisible As Visibility
        Get
            If Me.SaveToCustomDefinition Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If
        End Get
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Friend Sub NotifyPropertyChanged(propertyName As String)
        ' Raised on every assignment, even when the value is unchanged; with no subscribers
        ' RaiseEvent does nothing.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Sub btnSaveLocation_Click(sender As Object, e As Windows.RoutedEventArgs)
        ' An open-file dialog serves as a folder picker: CheckFileExists is set False so a new
        ' name can be typed, and only the folder of the chosen path is kept.
        Dim objOpenFileDlg As New Microsoft.Win32.OpenFileDialog
        If Tortenix.Core.ViewModels.Bootstrapper.UseVisualStudioVersionReports Then
            ' In IDE mode with no design file yet, the dialog starts under the framework folder
            ' found from the running assembly's path; otherwise it opens on the current design
            ' file's folder and name.
            If Me.vmInsightDocument.DesignFileName = "" Then
                ' Lowercased so the LastIndexOf search below ignores case; the kept prefix
                ' therefore stays lowercase while the appended folder name is not.
                Dim AppLocation As String = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location).ToLower
                ' The folder is cut at the last "\tortenix.framework". For example,
                ' "c:\src\tortenix.framework\bin" becomes "c:\src\Tortenix.Framework". If the path
                ' has no such folder, the dialog starts in the application folder.
                Dim FrameworkIndex As Integer = AppLocation.LastIndexOf("\tortenix.framework")
                Dim FrameworkLocation As String = AppLocation
                If FrameworkIndex >= 0 Then
                    ' Mid is 1-based and its length is the 0-based index of the backslash, so it
                    ' keeps exactly the text before it: in "c:\src\tortenix.framework\bin" the
                    ' index is 6 and Mid returns "c:\src".
                    FrameworkLocation = Mid(AppLocation, 1, FrameworkIndex) & "\Tortenix.Framework"
                End If
                objOpenFileDlg.InitialDirectory = FrameworkLocation
                objOpenFileDlg.FileName = Me.DefinitionName & ".rptx"
            Else
                objOpenFileDlg.InitialDirectory = System.IO.Path.GetDirectoryName(Me.vmInsightDocument.DesignFileName)
                objOpenFileDlg.FileName = System.IO.Path.GetFileName(Me.vmInsightDocument.DesignFileName)
            End If
        Else
            ' Outside IDE mode the dialog starts in
            ' "<LocalAppData>\Tortenix\Insight\Definitions\".
            objOpenFileDlg.InitialDirectory = GetApplicationDataFolder("Insight") & "\" & "Definitions" & "\"
            objOpenFileDlg.FileName = Me.DefinitionName & ".rptx"
        End If
        objOpenFileDlg.Filter = "rptx files (*.rptx)|*.rptx|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 1 preselects the rptx filter.
        objOpenFileDlg.FilterIndex = 1
        objOpenFileDlg.CheckFileExists = False
        Dim ShowDialogResult As New Nullable(Of Boolean)
        ShowDialogResult = objOpenFileDlg.ShowDialog()
        ' GetValueOrDefault is False both for Cancel and for a null result, so SaveLocation
        ' changes only when the user confirms; GetDirectoryName drops the typed file name.
        If ShowDialogResult.GetValueOrDefault() Then
            Me.SaveLocation = System.IO.Path.GetDirectoryName(objOpenFileDlg.FileName)
        End If
        Dim SameEntry = (Me.SaveLocation = objOpenFileDlg.FileName)
        ShowDialogResult = (ShowDialogResult = (SameEntry))
        ShowDialogResult.GetValueOrDefault()
    End Sub
    ''' <summary>
    ''' Returns no trailing separator; callers append "\". For example, "Insight" gives
    ''' "&lt;LocalAppData&gt;\Tortenix\Insight".
    ''' </summary>
    Public Shared Function GetApplicationDataFolder(ProductName As String) As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Tortenix\" & ProductName
    End Function
    ''' <summary>
    ''' Picks one target by testing SaveToClipboard, then SaveToDefault, then falling through to the
    ''' specified-location or custom-definition handling, so the order of these tests decides which
    ''' flag takes effect when several are set.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As Windows.RoutedEventArgs)
        If Me.SaveToClipboard Then
            Dim objSerialiser As New Tortenix.Xperios.ViewModels.ReportSerialiser
            ' In clipboard mode only report documents are written; label and other document
            ' types pass through with no action.
            Select Case Me.vmInsightDocument.TortenixDocumentType
                Case ViewModels.IInsightDocumentViewModel.TortenixDocumentTypeEnum.Label
                Case ViewModels.IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
                    objSerialiser.SaveDesign("", Me.vmInsightDocument.Design)
                Case Else
            End Select
        ElseIf SaveToDefault Then
            ' Default save needs IDE mode and an existing design file; in any other case the click
            ' writes nothing.
            If Tortenix.Core.ViewModels.Bootstrapper.UseVisualStudioVersionReports AndAlso vmInsightDocument.DesignFileName <> "" Then
                Me.FileName = vmInsightDocument.DesignFileName
                Dim CheckFileInfo As New IO.FileInfo(Me.FileName)
                If CheckFileInfo.Exists Then
                    Dim Attributes As IO.FileAttributes = IO.File.GetAttributes(Me.FileName)
                    ' Attributes And ReadOnly is nonzero only when that bit is set. For ReadOnly
                    ' plus Archive (1 + 32 = 33), 33 And 1 is 1, and 33 And Not 1 gives 32, so the
                    ' other attributes survive and the file can be written over.
                    If Attributes And IO.FileAttributes.ReadOnly Then
                        Attributes = Attributes And (Not IO.FileAttributes.ReadOnly)    '<- Thisremoves the read-only attribute
                        IO.File.SetAttributes(Me.FileName, Attributes) '<-rite the new value back to the FileSystem
                    End If
                End If
                Dim objSerialiser As New Tortenix.Xperios.ViewModels.ReportSerialiser
                objSerialiser.SaveDesign(Me.FileName, vmInsightDocument.Design)
                Me.vmInsightDocument.DesignFileName = Me.FileName
            Else
                ' Do nothing
            End If
        Else
            ' Only this branch is guarded: any failure in it, such as a failed cast or folder
            ' creation, is shown in a message box and ends the click; exceptions in the clipboard
            ' and default branches are not caught here.
            Try
                ' First holds the bare name with its extension; the folder is prefixed only when
                ' not saving as a custom definition.
                Dim strNewFileName As String = ""
                Select Case Me.vmInsightDocument.TortenixDocumentType
                    Case ViewModels.IInsightDocumentViewModel.TortenixDocumentTypeEnum.Label
                        ' Mid from Len-4 takes the last five characters. For example, "Sales.lblx"
                        ' has length 10, and Mid from position 6 gives ".lblx". A name of four
                        ' characters or fewer cannot hold the extension and gets it added.
                        If Len(Me.DefinitionName) > 4 AndAlso Mid(Me.DefinitionName.ToLower, Len(Me.DefinitionName) - 4) = ".lblx" Then
                            strNewFileName = strNewFileName & Me.DefinitionName
                        Else
                            strNewFileName = strNewFileName & Me.DefinitionName & ".lblx"
                        End If
                        If Not Me.SaveToCustomDefinition Then
                            ' DirectoryInfo.Create also creates any missing parent folders of
                            ' SaveLocation.
                            Dim diFolder As New IO.DirectoryInfo(Me.SaveLocation)
                            If Not diFolder.Exists Then
                                diFolder.Create()
                            End If
                            strNewFileName = Me.SaveLocation & "\" & strNewFileName
                        End If
                    Case ViewModels.IInsightDocumentViewModel.TortenixDocumentTypeEnum.Report
                        ' Templates get .tplx, listing layouts .rptx and every other layout .ltrx;
                        ' for example, a listing named "Sales" becomes "Sales.rptx". The CType
                        ' throws when Design is not an InsightReportBase, and the Catch below
                        ' reports it.
                        If CType(vmInsightDocument.Design, Tortenix.Xperios.ViewModels.InsightReportBase).isTemplate Then
                            If Me.txtDefinitionName.Text.ToLower.IndexOf(".tplx") >= 0 AndAlso
                               Mid(Me.DefinitionName.ToLower, Len(Me.DefinitionName) - 4) = ".tplx" Then
                                strNewFileName = strNewFileName & Me.DefinitionName
                            Else
                                strNewFileName = strNewFileName & Me.DefinitionName & ".tplx"
                            End If
                        ElseIf vmInsightDocument.Design.ReportLayoutType = Tortenix.Core.ViewModels.ReportLayoutTypeEnum.Listing Then
                            If Len(Me.txtDefinitionName.Text) > 4 AndAlso Mid(Me.DefinitionName.ToLower, Len(Me.txtDefinitionName.Text) - 4) = ".rptx" Then
                                strNewFileName = strNewFileName & Me.DefinitionName
                            Else
                                strNewFileName = strNewFileName & Me.DefinitionName & ".rptx"
                            End If
                        Else
                            If Len(Me.DefinitionName) > 4 AndAlso Mid(Me.txtDefinitionName.Text.ToLower, Len(Me.DefinitionName) - 4) = ".ltrx" Then
                                strNewFileName = strNewFileName & Me.DefinitionName
                            Else
                                strNewFileName = strNewFileName & Me.DefinitionName & ".ltrx"
                            End If
                        End If
                        ' A custom definition is given the bare file name with no folder, and
                        ' DesignFileName is left unchanged in that case.
                        If Me.SaveToCustomDefinition Then
                            'Save To Custom Definition
                            Dim objSerialiser As New Tortenix.Xperios.ViewModels.ReportSerialiser
                            objSerialiser.SerialiseCustomDefinition(strNewFileName, Me.vmInsightDocument.Design)
                        Else
                            Dim diFolder As New IO.DirectoryInfo(Me.SaveLocation)
                            If Not diFolder.Exists Then
                                diFolder.Create()
                            End If
                            strNewFileName = Me.SaveLocation & "\" & strNewFileName
                            Dim objSerialiser As New Tortenix.Xperios.ViewModels.ReportSerialiser
                            objSerialiser.SaveDesign(strNewFileName, Me.vmInsightDocument.Design)
                            ' Here DesignFileName keeps the full path, as in the default-save branch.
                            Me.vmInsightDocument.DesignFileName = strNewFileName
                        End If
                    Case Else
                        ' Do nothing
                End Select
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    Private Sub ucSaveDefinitionAs_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        ' Set the default name to the defionition name on display
        If Me.vmInsightDocument IsNot Nothing Then
            ' e.NewValue is an Object and is compared late-bound against True, so nothing is reset
            ' when the control is hidden.
            If e.NewValue = True Then
                Me.DefinitionName = Me.vmInsightDocument.DocumentName
                ' With no design file the default option is disabled yet selected, and selecting
                ' it clears the clipboard, specified-location and custom-definition choices; with
                ' a file, the current choice is kept and only the enabled state changes.
                If Me.vmInsightDocument.DesignFileName = "" Then
                    Me.SaveToDefaultEnabled = False
                    Me.SaveToDefault = True
                Else
                    Me.SaveToDefaultEnabled = True
                End If
            End If
        End If
    End Sub
End Class
End Namespace
