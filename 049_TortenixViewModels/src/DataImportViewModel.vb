' Runs a staged spreadsheet import wizard whose position is held in ImportStage; ProcessCommand
' turns "Back", "Forward" and option commands into stage changes, and the ImportStage setter does
' each stage's entry work. Entering Validate rebuilds ImportSpreadSheets with one resolved
' ISpreadsheetImportViewModel per non-empty template path and opens each one. The "Validate",
' "CrossRef" and "Commit" commands start background tasks that run the matching per-sheet
' operation on every eligible sheet, wait for all of them, then raise NextVisible so the
' navigation buttons re-evaluate. Template export copies embedded resources into the application
' data folder. ImportSpreadSheets and CurrentSpreadsheetImportViewModel are shared by every stage,
' and stage changes and background runs clear the current selection.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class DataImportViewModel
    Inherits UtilityBaseViewModel
#Region "ViewModel Levels"

    ''' <summary>
    ''' Stages run in declaration order; ProcessCommand moves between them, and NextVisible,
    ''' PrevVisible and the tooltips are all keyed on the current value.
    ''' </summary>
    Public Enum ImportStageEnum
        Introduction
        ExportTemplates
        SelectTemplates
        Validate
        CrossRef
        Commit
        Finished
    End Enum

#End Region

#Region "Enumerations"

#End Region

#Region "Class Level Variables"
    ''' <summary>
    ''' Each of these three flags is set True when its background run starts and reset to False when
    ''' its stage is entered again.
    ''' </summary>
    Dim m_ValidationVisible As Boolean
    Dim m_CrossRefVisible As Boolean
    Dim m_CommitVisible As Boolean
    ''' <summary>
    ''' The sheet currently selected for showing issues; it is the only sheet with ShowJoinTriangle
    ''' set.
    ''' </summary>
    Dim m_SpreadsheetImportViewModel As ISpreadsheetImportViewModel
    Dim m_ImportSpreadSheets As ObservableCollection(Of ISpreadsheetImportViewModel)
    Dim m_ImportTeachers As Boolean
    Dim m_ImportActivity As Boolean
    Dim m_ImportInstruments As Boolean
    Dim m_ImportGroups As Boolean
    Dim m_TeacherTemplateName As String
    Dim m_ActivityTemplateName As String
    Dim m_InstrumentTemplateName As String
    Dim m_GroupTemplateName As String
    ''' <summary>
    ''' Never assigned in the constructor, so it starts at Introduction, the enum's first member
    ''' (0), without the setter's entry work running.
    ''' </summary>
    Dim m_ImportStage As ImportStageEnum

    ''' <summary>
    ''' Status text shown after a template export succeeds, paired with the matching ...Visible flag
    ''' below.
    ''' </summary>
    Dim m_TeacherTemplateExported As String
    Dim m_GroupTemplateExported As String
    Dim m_InstrumentTemplateExported As String
    Dim m_ActivityTemplateExported As String

    Dim m_TeacherTemplateExportedVisible As Boolean
    Dim m_GroupTemplateExportedVisible As Boolean
    Dim m_InstrumentTemplateExportedVisible As Boolean
    Dim m_ActivityTemplateExportedVisible As Boolean
#End Region

#Region "Public Variables"
    Public LinkModels As Dictionary(Of String, List(Of IImportLinkedList))

    Public VatCode As Guid
    Public LedgerCode As Guid
    Public AcademicYearViewModel As AcademicYearViewModel

    Public ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public DefaultCentreID As Guid
    Public GroupServiceType As Guid
    Public GroupActivityRate As Guid
    Public CentreDirectServiceType As Guid
    Public SchoolDirectServiceType As Guid
    Public HireServiceType As Guid


#End Region

#Region "Properties"
    ''' <summary>
    ''' Like the other simple properties, it raises a change only when ChangePropertyValue reports
    ''' that the stored value was replaced.
    ''' </summary>
    Public Property ValidationVisible As Boolean
        Get
            Return m_ValidationVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ValidationVisible, value) Then
                RaisePropertyChanged(NameOf(ValidationVisible))
            End If
        End Set
    End Property

    Public Property CrossRefVisible As Boolean
        Get
            Return m_CrossRefVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CrossRefVisible, value) Then
                RaisePropertyChanged(NameOf(CrossRefVisible))
            End If
        End Set
    End Property

    Public Property CommitVisible As Boolean
        Get
            Return m_CommitVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CommitVisible, value) Then
                RaisePropertyChanged(NameOf(CommitVisible))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The old sheet's triangle is cleared before the comparison, and only a newly stored
    ''' non-Nothing value gets it set, so at most one sheet shows it. ImportSpreadSheetIssuesVisible
    ''' is raised here because it has no setter of its own.
    ''' </summary>
    Public Property CurrentSpreadsheetImportViewModel As ISpreadsheetImportViewModel
        Get
            Return m_SpreadsheetImportViewModel
        End Get
        Set(value As ISpreadsheetImportViewModel)
            If m_SpreadsheetImportViewModel IsNot Nothing Then
                m_SpreadsheetImportViewModel.ShowJoinTriangle = False
            End If
            If ChangePropertyValue(m_SpreadsheetImportViewModel, value) Then
                RaisePropertyChanged(NameOf(CurrentSpreadsheetImportViewModel))
                RaisePropertyChanged(NameOf(ImportSpreadSheetIssuesVisible))
                If value IsNot Nothing Then value.ShowJoinTriangle = True
            End If
        End Set
    End Property


    Public ReadOnly Property ImportSpreadSheetIssuesVisible As Boolean
        Get
            Return CurrentSpreadsheetImportViewModel IsNot Nothing
        End Get
    End Property


    ''' <summary>
    ''' Replacing the collection drops the selection, because the old current sheet may not be in
    ''' the new collection.
    ''' </summary>
    Public Property ImportSpreadSheets As ObservableCollection(Of ISpreadsheetImportViewModel)
        Get
            Return m_ImportSpreadSheets
        End Get
        Set(value As ObservableCollection(Of ISpreadsheetImportViewModel))
            If ChangePropertyValue(m_ImportSpreadSheets, value) Then
                RaisePropertyChanged(NameOf(ImportSpreadSheets))
                CurrentSpreadsheetImportViewModel = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property IntroductionText As String
        Get
            Return "Welcome to the Tortenix Import Wizard"
        End Get
    End Property

    Public ReadOnly Property IntroductionSubText As String
        Get
            Return "This wizard will allow you to export a set of predefined spreadsheet templates which you can populate with data and then import that data into Tortenix.  Use the options below to export the templates for these spreadsheets and then verify and import data."
        End Get
    End Property

    Public ReadOnly Property ExportTemplates_Label As String
        Get
            Return "Export Templates"
        End Get
    End Property

    Public ReadOnly Property ExportTemplatesDetail_Label As String
        Get
            Return "Export a set of templates to populate with data"
        End Get
    End Property

    Public ReadOnly Property ImportTemplates_Label As String
        Get
            Return "Import Templates"
        End Get
    End Property

    Public ReadOnly Property ImportTemplatesDetail_Label As String
        Get
            Return "Select and import data from populated spreadsheet templates"
        End Get
    End Property

    ''' <summary>
    ''' The same folder SaveTemplateFile writes into and the export status messages name.
    ''' </summary>
    Public ReadOnly Property DefaultFolder As String
        Get
            Return Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
        End Get
    End Property

    ''' <summary>
    ''' Each of the four import flags re-raises PrevVisible and NextVisible on change so bound
    ''' navigation buttons re-query.
    ''' </summary>
    Public Property ImportTeachers As Boolean
        Get
            Return m_ImportTeachers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportTeachers, value) Then
                RaisePropertyChanged(NameOf(ImportTeachers))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property
    Public Property ImportActivity As Boolean
        Get
            Return m_ImportActivity
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportActivity, value) Then
                RaisePropertyChanged(NameOf(ImportActivity))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property
    Public Property ImportInstruments As Boolean
        Get
            Return m_ImportInstruments
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportInstruments, value) Then
                RaisePropertyChanged(NameOf(ImportInstruments))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    Public Property ImportGroups As Boolean
        Get
            Return m_ImportGroups
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportGroups, value) Then
                RaisePropertyChanged(NameOf(ImportGroups))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a file path chosen for the teacher sheet. On entering Validate, Nothing and "" both
    ''' count as "not chosen", because VB string comparison treats Nothing as "".
    ''' </summary>
    Public Property TeacherTemplateName As String
        Get
            Return m_TeacherTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TeacherTemplateName, value) Then
                RaisePropertyChanged(NameOf(TeacherTemplateName))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    Public Property ActivityTemplateName As String
        Get
            Return m_ActivityTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityTemplateName, value) Then
                RaisePropertyChanged(NameOf(ActivityTemplateName))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    Public Property InstrumentTemplateName As String
        Get
            Return m_InstrumentTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InstrumentTemplateName, value) Then
                RaisePropertyChanged(NameOf(InstrumentTemplateName))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    Public Property GroupTemplateName As String
        Get
            Return m_GroupTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_GroupTemplateName, value) Then
                RaisePropertyChanged(NameOf(GroupTemplateName))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(NextVisible))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the stage to a display label; Case Else covers integer values outside the enum.
    ''' </summary>
    Public ReadOnly Property ImportStageDsc
        Get
            Select Case ImportStage
                Case ImportStageEnum.Introduction
                    Return "Introduction"
                Case ImportStageEnum.ExportTemplates
                    Return "Export Templates"
                Case ImportStageEnum.SelectTemplates
                    Return "Select Templates"
                Case ImportStageEnum.Validate
                    Return "Validate Templates"
                Case ImportStageEnum.CrossRef
                    Return "Cross Ref Templates"
                Case ImportStageEnum.Commit
                    Return "Commit Templates"
                Case ImportStageEnum.Finished
                    Return "Finished"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The entry work below runs only when the value actually changes, so assigning the current
    ''' stage again does nothing.
    ''' </summary>
    Public Property ImportStage As ImportStageEnum
        Get
            Return m_ImportStage
        End Get
        Set(value As ImportStageEnum)
            If ChangePropertyValue(m_ImportStage, value) Then
                RaisePropertyChanged(NameOf(ImportStage))
                RaisePropertyChanged(NameOf(NextVisible))
                RaisePropertyChanged(NameOf(PrevVisible))
                RaisePropertyChanged(NameOf(PrevStageTooltip))
                RaisePropertyChanged(NameOf(NextStageTooltip))

                Select Case value
                    ' Returning to the start hides the four export status messages so a later
                    ' export shows fresh ones.
                    Case ImportStageEnum.Introduction
                        TeacherTemplateExportedVisible = False
                        ActivityTemplateExportedVisible = False
                        InstrumentTemplateExportedVisible = False
                        GroupTemplateExportedVisible = False
                    Case ImportStageEnum.ExportTemplates

                    ' The sheet list is rebuilt from scratch every time Validate is entered,
                    ' whether by Forward from SelectTemplates or by Back from CrossRef or Commit,
                    ' so each sheet is reopened with no earlier results.
                    Case ImportStageEnum.Validate
                        ValidationVisible = False
                        ImportSpreadSheets.Clear()
                        CurrentSpreadsheetImportViewModel = Nothing
                        ' Each sheet is added to the list before Open, so a file that fails to
                        ' open still appears, with IsOpen False. For example, if only the teacher
                        ' and group paths are set, the list holds two sheets in the order
                        ' Teachers, Groups.
                        If TeacherTemplateName <> "" Then
                            Dim vm = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)()
                            vm.Parent = Me
                            vm.SpreadsheetName = "Teachers"
                            vm.SpreadsheetFileName = TeacherTemplateName
                            ImportSpreadSheets.Add(vm)
                            ' A failed open shows the error dialog and the setter carries on with
                            ' the next template instead of stopping.
                            Dim r = vm.Open(True)
                            If r.Success = False Then
                                BaseViewModel.DisplayErrorMessage(r.ErrorContext.Title, r.ErrorContext, Nothing)
                                vm.IsOpen = False
                            Else
                                vm.IsOpen = True
                            End If
                        End If
                        If ActivityTemplateName <> "" Then
                            Dim vm = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)()
                            vm.Parent = Me
                            vm.SpreadsheetName = "Activity"
                            vm.SpreadsheetFileName = ActivityTemplateName
                            ImportSpreadSheets.Add(vm)
                            Dim r = vm.Open(True)
                            If r.Success = False Then
                                BaseViewModel.DisplayErrorMessage(r.ErrorContext.Title, r.ErrorContext, Nothing)
                                vm.IsOpen = False
                            Else
                                vm.IsOpen = True
                            End If
                        End If

                        If InstrumentTemplateName <> "" Then
                            Dim vm = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)()
                            vm.Parent = Me
                            vm.SpreadsheetName = "Instruments"
                            vm.SpreadsheetFileName = InstrumentTemplateName
                            ImportSpreadSheets.Add(vm)
                            Dim r = vm.Open(True)
                            If r.Success = False Then
                                BaseViewModel.DisplayErrorMessage(r.ErrorContext.Title, r.ErrorContext, Nothing)
                                vm.IsOpen = False
                            Else
                                vm.IsOpen = True
                            End If
                        End If

                        If GroupTemplateName <> "" Then
                            Dim vm = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)()
                            vm.Parent = Me
                            vm.SpreadsheetName = "Groups"
                            vm.SpreadsheetFileName = GroupTemplateName
                            ImportSpreadSheets.Add(vm)
                            Dim r = vm.Open(True)
                            If r.Success = False Then
                                BaseViewModel.DisplayErrorMessage(r.ErrorContext.Title, r.ErrorContext, Nothing)
                                vm.IsOpen = False
                            Else
                                vm.IsOpen = True
                            End If
                        End If
                        ' Clear and Add change the same collection instance, so the property
                        ' setter never runs; this raises the property explicitly so bindings on it
                        ' re-read.
                        RaisePropertyChanged(NameOf(ImportSpreadSheets))
                    ' Entering CrossRef clears the selection and calls Reset on every sheet before
                    ' a new run.
                    Case ImportStageEnum.CrossRef
                        CrossRefVisible = False
                        CurrentSpreadsheetImportViewModel = Nothing
                        For Each ssvm In ImportSpreadSheets
                            ssvm.Reset()
                        Next
                    ' Commit entry does the same reset work as CrossRef.
                    Case ImportStageEnum.Commit
                        CommitVisible = False
                        CurrentSpreadsheetImportViewModel = Nothing
                        For Each ssvm In ImportSpreadSheets
                            ssvm.Reset()
                        Next


                End Select

            End If

        End Set
    End Property

    Public ReadOnly Property NextDsc As String
        Get
            Return "Next Stage"
        End Get
    End Property

    ''' <summary>
    ''' There is no tooltip at Finished, because no stage follows it.
    ''' </summary>
    Public ReadOnly Property NextStageTooltip As String
        Get
            Select Case ImportStage
                Case ImportStageEnum.Introduction
                    Return "Select Option"
                Case ImportStageEnum.ExportTemplates
                    Return "Select Data to Import"
                Case ImportStageEnum.SelectTemplates
                    Return "Validate the Selected templates"
                Case ImportStageEnum.Validate
                    Return "Cross reference the imported data with existing data"
                Case ImportStageEnum.CrossRef
                    Return "Commit the imported data to the database"
                Case ImportStageEnum.Commit
                    Return "Complete the process"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Introduction and ExportTemplates are left through the option commands, not Forward, so Next
    ''' stays hidden there. CrossRef and Commit always show Next, whatever the outcome of their run.
    ''' </summary>
    Public ReadOnly Property NextVisible As Boolean
        Get
            Select Case ImportStage
                Case ImportStageEnum.Introduction, ImportStageEnum.ExportTemplates
                    Return False
                Case ImportStageEnum.SelectTemplates
                    Return True
                Case ImportStageEnum.Validate
                    ' Next stays hidden at Validate until at least one sheet exists, no sheet
                    ' reports issues and every open sheet has passed validation. A sheet that failed
                    ' to open is never validated, so it does not hold Next back. ValidateData raises
                    ' NextVisible again once its tasks finish, so the button appears only after
                    ' validation completes.
                    If ImportSpreadSheets.Count = 0 Then
                        Return False
                    Else
                        For Each x In ImportSpreadSheets
                            ' Example: sheet A has 0 issues and is open with ValidationPassed
                            ' True, and sheet B failed to open and has 0 issues, so the result is
                            ' True. If A were still unvalidated, the result would be False.
                            If x.IssuesFound > 0 OrElse (x.IsOpen AndAlso x.ValidationPassed = False) Then Return False
                        Next
                        Return True
                    End If
                Case ImportStageEnum.CrossRef, ImportStageEnum.Commit
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PrevDsc As String
        Get
            Return "Previous Stage"
        End Get
    End Property
    Public ReadOnly Property PrevStageTooltip As String
        Get
            Select Case ImportStage
                Case ImportStageEnum.ExportTemplates
                    Return "Return to Introduction"
                Case ImportStageEnum.SelectTemplates
                    Return "Return to Introduction"
                Case ImportStageEnum.Validate
                    Return "Return to the Select template Stage"
                Case ImportStageEnum.CrossRef
                    Return "Return to the Validate Stage"

                Case ImportStageEnum.Commit
                    Return "Return to the Cross Reference Stage"

                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Back is hidden at Introduction and Finished. At Commit, it shows only when some sheet has
    ''' issues, for example sheets with IssuesFound 0 and 2 give True. The lambda is invoked only in
    ''' the Commit case, so the other stages never enumerate ImportSpreadSheets.
    ''' </summary>
    Public ReadOnly Property PrevVisible As Boolean
        Get
            Dim r = Function()
                        For Each x In ImportSpreadSheets
                            If x.IssuesFound > 0 Then Return True
                        Next
                        Return False
                    End Function
            Select Case ImportStage
                Case ImportStageEnum.ExportTemplates, ImportStageEnum.SelectTemplates, ImportStageEnum.Validate, ImportStageEnum.CrossRef
                    Return True
                Case ImportStageEnum.Commit : Return r.Invoke()

                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Template Exported Fields"

    ''' <summary>
    ''' Set by the matching export command in ProcessCommand after SaveTemplateFile succeeds.
    ''' </summary>
    Public Property TeacherTemplateExported As String
        Get
            Return m_TeacherTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TeacherTemplateExported, value) Then
                RaisePropertyChanged(NameOf(TeacherTemplateExported))
            End If
        End Set
    End Property
    Public Property GroupTemplateExported As String
        Get
            Return m_GroupTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_GroupTemplateExported, value) Then
                RaisePropertyChanged(NameOf(GroupTemplateExported))

            End If
        End Set
    End Property
    Public Property InstrumentTemplateExported As String
        Get
            Return m_InstrumentTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InstrumentTemplateExported, value) Then
                RaisePropertyChanged(NameOf(InstrumentTemplateExported))

            End If
        End Set
    End Property

    Public Property ActivityTemplateExported As String
        Get
            Return m_ActivityTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityTemplateExported, value) Then
                RaisePropertyChanged(NameOf(ActivityTemplateExported))

            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True after an export; cleared together with the other three flags when the wizard
    ''' returns to Introduction.
    ''' </summary>
    Public Property TeacherTemplateExportedVisible As Boolean
        Get
            Return m_TeacherTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_TeacherTemplateExportedVisible, value) Then
                RaisePropertyChanged(NameOf(TeacherTemplateExportedVisible))
            End If
        End Set
    End Property
    Public Property GroupTemplateExportedVisible As Boolean
        Get
            Return m_GroupTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_GroupTemplateExportedVisible, value) Then
                RaisePropertyChanged(NameOf(GroupTemplateExportedVisible))
            End If
        End Set
    End Property
    Public Property InstrumentTemplateExportedVisible As Boolean
        Get
            Return m_InstrumentTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InstrumentTemplateExportedVisible, value) Then
                RaisePropertyChanged(NameOf(InstrumentTemplateExportedVisible))
            End If
        End Set
    End Property
    Public Property ActivityTemplateExportedVisible As Boolean
        Get
            Return m_ActivityTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ActivityTemplateExportedVisible, value) Then
                RaisePropertyChanged(NameOf(ActivityTemplateExportedVisible))
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The four import flags are set before the collection exists. This raises PrevVisible and
    ''' NextVisible, but at Introduction neither getter enumerates ImportSpreadSheets. Assigning the
    ''' collection last also sets CurrentSpreadsheetImportViewModel to Nothing through its setter.
    ''' </summary>
    Sub New()
        SelectedTabIndex = 0
        UtilityName = "Data Import"
        DefineMenuToolBar()
        ImportTeachers = True
        ImportActivity = True
        ImportInstruments = True
        ImportGroups = True
        ImportSpreadSheets = New ObservableCollection(Of ISpreadsheetImportViewModel)
    End Sub
#End Region

#Region "Menu Toolbar Definitions"
    ''' <summary>
    ''' Adds nothing beyond the base toolbar definition.
    ''' </summary>
    Protected Overrides Sub DefineMenuToolBar()
        MyBase.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Every toolbar key is shown, because only Case Else has a branch.
    ''' </summary>
    Protected Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean
        Select Case ToolBarItemKey

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Dispatches on a string parameter; every handled command, and any unknown one, ends by
    ''' calling the base ProcessCommand. The only early returns are the empty-list cases for
    ''' "CrossRef" and "Commit", which also return the base result.
    ''' </summary>
    Public Overrides Function ProcessCommand(Param As Object) As CommandReplyContext
        Select Case Param

            ' Leaving Validate clears the sheet list first. Back from Commit goes to Validate, not
            ' CrossRef, and that stage's entry work rebuilds and reopens every sheet.
            Case "Back"
                Select Case ImportStage
                    Case ImportStageEnum.ExportTemplates, ImportStageEnum.SelectTemplates
                        ImportStage = ImportStageEnum.Introduction
                    Case ImportStageEnum.Validate
                        ImportSpreadSheets.Clear()
                        ImportStage = ImportStageEnum.SelectTemplates
                    Case ImportStageEnum.CrossRef
                        ImportStage = ImportStageEnum.Validate

                    Case ImportStageEnum.Commit
                        ImportStage = ImportStageEnum.Validate

                End Select

            ' Forward does not check NextVisible itself, and it does nothing at Introduction,
            ' ExportTemplates or Finished.
            Case "Forward"
                Select Case ImportStage
                    Case ImportStageEnum.SelectTemplates
                        ImportStage = ImportStageEnum.Validate
                    Case ImportStageEnum.Validate
                        ImportStage = ImportStageEnum.CrossRef
                    Case ImportStageEnum.CrossRef
                        ImportStage = ImportStageEnum.Commit
                    Case ImportStageEnum.Commit
                        ImportStage = ImportStageEnum.Finished
                End Select

            ' The two option commands on the introduction page choose between the export path and
            ' the import path.
            Case "ExportTemplates"
                ImportStage = ImportStageEnum.ExportTemplates

            Case "ImportTemplates"
                ImportStage = ImportStageEnum.SelectTemplates
            ' The status message names the same folder SaveTemplateFile wrote to. On failure,
            ' SaveTemplateFile has already shown an error and the status stays hidden.
            Case "TeacherExport"
                If SaveTemplateFile("TeacherTemplate.xlsx") Then
                    TeacherTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    TeacherTemplateExportedVisible = True
                End If

            Case "ActivityExport"
                If SaveTemplateFile("ActivityTemplate.xlsx") Then
                    ActivityTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    ActivityTemplateExportedVisible = True
                End If

            Case "InstrumentExport"
                If SaveTemplateFile("InstrumentTemplate.xlsx") Then
                    InstrumentTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    InstrumentTemplateExportedVisible = True
                End If
            Case "GroupExport"
                If SaveTemplateFile("GroupTemplate.xlsx") Then
                    GroupTemplateExported = "Exported to " & Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
                    GroupTemplateExportedVisible = True
                End If

            ' ValidationVisible is shown before the run starts, and ProcessCommand returns before
            ' validation finishes. An exception from ValidateData skips its own NextVisible raise,
            ' so the catch raises it. "ImportSpreadSheetProgressMessages" is raised by literal
            ' name in both outcomes.
            Case "Validate"
                ValidationVisible = True
                Task.Run(Async Function()
                             Try
                                 Await ValidateData()
                             Catch ex As Exception
                                 BaseViewModel.DisplayErrorMessage("Validation Failed", ex)
                                 RaisePropertyChanged(NameOf(NextVisible))
                             End Try
                             RaisePropertyChanged("ImportSpreadSheetProgressMessages")
                         End Function)

            ' With no sheets, nothing starts and CrossRefVisible stays unchanged.
            Case "CrossRef"
                If ImportSpreadSheets.Count = 0 Then Return MyBase.ProcessCommand(Param)
                CrossRefVisible = True
                Task.Run(Async Function()
                             Try
                                 Await CrossRefData()
                             Catch ex As Exception
                                 BaseViewModel.DisplayErrorMessage("Cross Reference Failed", ex)
                                 RaisePropertyChanged(NameOf(NextVisible))
                             End Try
                             RaisePropertyChanged("ImportSpreadSheetProgressMessages")
                         End Function)

            ' Commit also raises PrevVisible when it finishes, because Back at the Commit stage
            ' depends on each sheet's IssuesFound.
            Case "Commit"
                If ImportSpreadSheets.Count = 0 Then Return MyBase.ProcessCommand(Param)
                CommitVisible = True
                Task.Run(Async Function()
                             Try
                                 Await CommitData()
                             Catch ex As Exception
                                 BaseViewModel.DisplayErrorMessage("Commit Failed", ex)
                                 RaisePropertyChanged(NameOf(NextVisible))
                             End Try
                             RaisePropertyChanged("ImportSpreadSheetProgressMessages")
                             RaisePropertyChanged(NameOf(PrevVisible))
                         End Function)


            Case Else

        End Select
        Return MyBase.ProcessCommand(Param)
    End Function

    ''' <summary>
    ''' The resource name is the executing assembly's simple name, a dot, and the file name; for
    ''' example, assembly "App" with "TeacherTemplate.xlsx" gives "App.TeacherTemplate.xlsx". The
    ''' file is written under the same name in the application data folder, and FileMode.Create
    ''' overwrites an existing copy. A missing resource gives a Nothing stream, so CopyTo throws,
    ''' the catch shows the error, and the result is False.
    ''' </summary>
    Private Function SaveTemplateFile(ResourceName As Object) As Boolean
        Try
            Dim ass As Assembly = Assembly.GetExecutingAssembly()
            Using _Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(ass.GetName.Name & "." & ResourceName)
                Using out As New FileStream(IO.Path.Combine(Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble"), CStr(ResourceName)), FileMode.Create, FileAccess.Write)
                    _Stream.CopyTo(out)
                End Using
            End Using
            Return True
        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Can't Create Template", ex)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Gives a designer an instance built through the normal constructor, so it starts at
    ''' Introduction with an empty sheet list.
    ''' </summary>
    Public Shared ReadOnly Property DataImportViewModel_DesignMode As DataImportViewModel
        Get
            Dim vm = New DataImportViewModel
            Return vm
        End Get
    End Property


#End Region

''' <summary>
''' Only open sheets that have not passed and are not already processing get a ValidateExcel task,
''' so a sheet that failed to open is skipped and repeated clicks don't start a second run on a busy
''' sheet. A synchronous throw while starting a task is logged on that sheet and the loop moves on.
''' Task.WhenAll rethrows a task failure, which reaches the catch in ProcessCommand.
''' </summary>
Private Async Function ValidateData() As Task

    Dim ValidationTasks As New List(Of Task)

    CurrentSpreadsheetImportViewModel = Nothing
    For Each ssim In ImportSpreadSheets.Where(Function(x) x.IsOpen)
        Try
            If ssim.ValidationPassed = False Then
                If ssim.Processing = False Then ValidationTasks.Add(ssim.ValidateExcel())
            End If
        Catch ex As Exception
            ssim.LogIssue(-1, 0, "Can't Open Spreadsheet " & ex.Message)
        End Try
    Next
    ' The await is skipped when no tasks were started, so NextVisible is still raised straight
    ' away.
    If ValidationTasks.Count > 0 Then Await Task.WhenAll(ValidationTasks.ToArray)
    RaisePropertyChanged(NameOf(NextVisible))

End Function

''' <summary>
''' Unlike validation, this loop does not filter on IsOpen and has no per-sheet catch, so a
''' synchronous throw from CrossRefExcel ends the whole run and reaches the caller's catch.
''' </summary>
Private Async Function CrossRefData() As Task

    Dim CrossRefTasks As New List(Of Task)

    CurrentSpreadsheetImportViewModel = Nothing
    For Each ssim In ImportSpreadSheets
        If ssim.CrossRefPassed = False Then
            If ssim.Processing = False Then CrossRefTasks.Add(ssim.CrossRefExcel())
        End If
    Next
    If CrossRefTasks.Count > 0 Then Await Task.WhenAll(CrossRefTasks.ToArray)
    RaisePropertyChanged(NameOf(NextVisible))
End Function

''' <summary>
''' Commits each sheet that has not passed and is not processing, waits for all of them, then raises
''' NextVisible; failures go to the caller's catch.
''' </summary>
Private Async Function CommitData() As Task

    Dim CommitTasks As New List(Of Task)

    CurrentSpreadsheetImportViewModel = Nothing
    For Each ssim In ImportSpreadSheets
        If ssim.CommitPassed = False Then
            If ssim.Processing = False Then CommitTasks.Add(ssim.CommitExcel())
        End If
    Next
    If CommitTasks.Count > 0 Then Await Task.WhenAll(CommitTasks.ToArray)
    RaisePropertyChanged(NameOf(NextVisible))
End Function

End Class
