' Runs a step-by-step import dialog. The user first exports empty spreadsheet templates, which are
' embedded in the assembly, into DefaultFolder. Then the user picks filled-in copies, and each
' picked file becomes a sheet view model that is opened, validated, cross-referenced and committed
' in turn. Command strings arriving in ProcessCommandAsync move ImportStage, and the ImportStage
' setter does the work for entering each stage: it hides the export messages, rebuilds the sheet
' list on Validate, and resets every sheet on CrossRef and Commit. The three private async methods
' start work on every eligible sheet in ImportSpreadSheets, await it all together, and then
' re-raise NextVisible so the bound Next button follows each sheet's pass flags.
' ImportSpreadSheets and CurrentSpreadsheetImportViewModel are the state shared by every stage,
' and the detail selection is cleared before each run and each rebuild.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ActivityEnums
Imports Tortenix.Xperios.Core.SubGridViewEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Dialog that walks through the stages in ImportStageEnum. It exports blank templates, then
''' opens the chosen filled-in sheets and runs validation, cross-reference and commit on each of
''' them.
''' </summary>
Public Class DataImportViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel
    Implements IDataImportViewModel

    ''' <summary>
    ''' Auto-implemented, so assigning it raises no PropertyChanged, and the constructor leaves it
    ''' Nothing. It is exposed through IDataImportViewModel, so anything that reads it must assign
    ''' it first.
    ''' </summary>
    Public Property LinkModels As Dictionary(Of String, List(Of IImportLinkedList)) Implements IDataImportViewModel.LinkModels
    ''' <summary>
    ''' These Guid members are plain public fields, not properties. Writing one calls no setter and
    ''' raises no PropertyChanged, so a view bound to one would not refresh after a change. The
    ''' constructor assigns none of them.
    ''' </summary>
    Public VatCode As Guid
    Public LedgerCode As Guid
    ''' <summary>
    ''' Backing field for AcademicYearViewModel. The constructor creates no instance, so the
    ''' property returns Nothing until something assigns it.
    ''' </summary>
    Private m_AcademicYearViewModel As AcademicYearViewModel
    ''' <summary>
    ''' DefaultCentreID through UnknownGender follow the same rule as the two fields above: they are
    ''' written directly, with no notification and no checking in this class.
    ''' </summary>
    Public DefaultCentreID As Guid
    Public GroupServiceType As Guid
    Public GroupActivityRate As Guid
    Public CentreDirectServiceType As Guid
    Public SchoolDirectServiceType As Guid
    Public HireServiceType As Guid
    Public StudyServiceType As Guid
    Public MaleGender As Guid
    Public FemaleGender As Guid
    Public Transgender As Guid
    Public RatherNotSayGender As Guid
    Public UnknownGender As Guid

    ''' <summary>
    ''' The stages in wizard order. The Select Case blocks in the stage, Next and Previous
    ''' properties switch on these values.
    ''' </summary>
    Public Enum ImportStageEnum
        ''' <summary>
        ''' With no explicit values, the members are numbered 0 to 6 in the order listed.
        ''' Introduction, being 0, is what m_ImportStage holds before anything assigns the stage.
        ''' </summary>
        Introduction
        ExportTemplates
        SelectTemplates
        Validate
        CrossRef
        Commit
        Finished
    End Enum

    ''' <summary>
    ''' Backing fields for the three result panels. Each flag is set True by the command that starts
    ''' its run and set False each time its stage is entered, so each panel starts hidden on every
    ''' visit.
    ''' </summary>
    Private m_ValidationVisible As Boolean
    Private m_CrossRefVisible As Boolean
    Private m_CommitVisible As Boolean
    ''' <summary>
    ''' Backing field for CurrentSpreadsheetImportViewModel, despite the shorter name. It is written
    ''' only through that property's setter, which keeps the join-triangle marker in step.
    ''' </summary>
    Private m_SpreadsheetImportViewModel As ISpreadsheetImportViewModel

    Public Property AcademicYearViewModel As AcademicYearViewModel
        Get
            Return m_AcademicYearViewModel
        End Get
        Set(value As AcademicYearViewModel)
            ' As in every setter in this class, the notification depends on ChangePropertyValue's
            ' Boolean result, so RaisePropertyChanged runs only when that call returns True.
            If ChangePropertyValue(m_AcademicYearViewModel, value, "") Then RaisePropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Declared without an access modifier, which VB treats as Public for a property. The Validate
    ''' command sets it True, and entering the Validate stage sets it False again.
    ''' </summary>
    Property ValidationVisible As Boolean
        Get
            Return m_ValidationVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ValidationVisible, value, "") Then RaisePropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Set True by the CrossRef command only when the sheet list is not empty, and set False on
    ''' every entry into the CrossRef stage.
    ''' </summary>
    Property CrossRefVisible As Boolean
        Get
            Return m_CrossRefVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CrossRefVisible, value, "") Then RaisePropertyChanged()
        End Set
    End Property
    ''' <summary>
    ''' Follows the same rule for the commit panel: the Commit command shows it when sheets exist,
    ''' and entering the Commit stage hides it.
    ''' </summary>
    Property CommitVisible As Boolean
        Get
            Return m_CommitVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CommitVisible, value, "") Then RaisePropertyChanged()
        End Set
    End Property
    ''' <summary>
    ''' The sheet whose issue details are shown. Setting it to Nothing hides the issues panel.
    ''' </summary>
    Public Property CurrentSpreadsheetImportViewModel As ISpreadsheetImportViewModel Implements IDataImportViewModel.CurrentSpreadsheetImportViewModel
        Get
            Return m_SpreadsheetImportViewModel
        End Get
        Set(value As ISpreadsheetImportViewModel)
            ' The marker is cleared on the outgoing sheet before the swap and set on the
            ' incoming one only after it, so at most one sheet shows the join triangle at any
            ' time.
            If m_SpreadsheetImportViewModel IsNot Nothing AndAlso m_SpreadsheetImportViewModel IsNot value Then
                m_SpreadsheetImportViewModel.ShowJoinTriangle = False
            End If
            If ChangePropertyValue(m_SpreadsheetImportViewModel, value, "") Then
                RaisePropertyChanged()
                ' ImportSpreadSheetIssuesVisible is derived from this property and has no
                ' setter of its own, so its change has to be announced here.
                RaisePropertyChanged(NameOf(ImportSpreadSheetIssuesVisible))
                ' A Nothing value leaves no sheet to mark, so only the outgoing sheet's marker was
                ' touched above.
                If value IsNot Nothing Then
                    value.ShowJoinTriangle = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has no backing field. It is recomputed from CurrentSpreadsheetImportViewModel on every read,
    ''' so it is True exactly while some sheet is selected for the detail view.
    ''' </summary>
    Public ReadOnly Property ImportSpreadSheetIssuesVisible As Boolean
        Get
            Return Me.CurrentSpreadsheetImportViewModel IsNot Nothing
        End Get

    End Property

    ''' <summary>
    ''' One entry per template file picked for import. It is rebuilt each time the Validate
    ''' stage is entered.
    ''' </summary>
    Private m_ImportSpreadSheets As ObservableCollection(Of ISpreadsheetImportViewModel)

    Public Property ImportSpreadSheets As ObservableCollection(Of ISpreadsheetImportViewModel)
        Get
            Return m_ImportSpreadSheets
        End Get
        Set(value As ObservableCollection(Of ISpreadsheetImportViewModel))
            ' The current sheet is cleared when the collection is replaced, so it never points
            ' at a sheet outside the list.
            If ChangePropertyValue(m_ImportSpreadSheets, value, "") Then
                RaisePropertyChanged()
                Me.CurrentSpreadsheetImportViewModel = Nothing
            End If
        End Set
    End Property


    ''' <summary>
    ''' Every label property in this class calls XperiosLanguage.GetLanguageString on each read,
    ''' passing a key and an English text. None of them caches the result or raises a change
    ''' notification.
    ''' </summary>
    Public ReadOnly Property IntroductionText As String
        Get
            Return XperiosLanguage.GetLanguageString("IntroductionText", "Welcome to the Tortenix Import Wizard")
        End Get
    End Property

    Public ReadOnly Property IntroductionSubText As String
        Get
            Return XperiosLanguage.GetLanguageString("IntroductionSubText", "This wizard will allow you to export a set of predefined spreadsheet templates which you can populate with data and then import that data into Tortenix.  Use the options below to export the templates for these spreadsheets and then verify and import data.")
        End Get
    End Property

    Public ReadOnly Property ExportTemplates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExportTemplates_Label", "Export Templates")
        End Get
    End Property

    Public ReadOnly Property ExportTemplatesDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExportTemplatesDetail_Label", "Export a set of templates to populate with data")
        End Get
    End Property

    Public ReadOnly Property ImportTemplates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ImportTemplates_Label", "Import Templates")
        End Get
    End Property

    Public ReadOnly Property ImportTemplatesDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ImportTemplatesDetail_Label", "Select and import data from populated spreadsheet templates")
        End Get
    End Property

    Public ReadOnly Property DatabaseImportTemplates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DatabaseImportTemplates_Label", "Database Import Templates")
        End Get
    End Property
    Public ReadOnly Property DatabaseImportTemplatesDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DatabaseImportTemplatesDsc_Label", "You can import existing data into your new database using an import tool.  This tool will import data held in Excel Spreadsheets matching our templates for each type of data.  Click on the following links to save an empty spreadsheet which you can populate and then import.")
        End Get
    End Property


    ''' <summary>
    ''' The key here is "TeachersFilter_Label", not one named after this property, so any other
    ''' lookup of that key shares the same text.
    ''' </summary>
    Public ReadOnly Property TeacherExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TeachersFilter_Label", "Teachers")
        End Get
    End Property
    Public ReadOnly Property TeacherExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TeacherExport_ToolTip", "Download Teacher Template")
        End Get
    End Property
    Public ReadOnly Property TeacherExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TeacherExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Teacher information")
        End Get
    End Property

    ''' <summary>
    ''' The PA and SA label sets describe two activity templates. In ProcessCommandAsync, both of
    ''' their export commands write the same ActivityTemplate.xlsx file.
    ''' </summary>
    Public ReadOnly Property PAExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PAExport_Label", "Pupil Activity")
        End Get
    End Property
    Public ReadOnly Property PAExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("PAExport_ToolTip", "Download Pupil Activity Template")
        End Get
    End Property
    Public ReadOnly Property PAExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PAExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Pupil Activity information.  This includes details of any directly billed lessons and the pupils")
        End Get
    End Property

    Public ReadOnly Property SAExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SAExport_Label", "School Activity")
        End Get
    End Property
    Public ReadOnly Property SAExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SAExport_ToolTip", "Download School Activity Template")
        End Get
    End Property
    Public ReadOnly Property SAExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SAExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your School Activity information.  This includes details of any School billed lessons.")
        End Get
    End Property

    Public ReadOnly Property InstrumentsExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InstrumentsExport_Label", "Instruments")
        End Get
    End Property
    Public ReadOnly Property InstrumentsExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("InstrumentsExport_ToolTip", "Download Instruments Template")
        End Get
    End Property
    Public ReadOnly Property InstrumentsExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InstrumentsExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Instrument information.  This includes details of your instrument stock and details of loans and hires.")
        End Get
    End Property

    ''' <summary>
    ''' Uses the short key "Group" rather than a GroupsExport key, so editing that entry also
    ''' changes every other place that reads "Group".
    ''' </summary>
    Public ReadOnly Property GroupsExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Group", "Groups")
        End Get
    End Property
    Public ReadOnly Property GroupsExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("GroupsExport_ToolTip", "Download Groups Template")
        End Get
    End Property
    Public ReadOnly Property GroupsExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GroupsExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Group Membership information.  This includes details of your groups such as Choirs and Bands plus member detail.")
        End Get
    End Property
    ''' <summary>
    ''' Reads the key "StudyDsc" for a label, so the caption is whatever that description entry
    ''' holds.
    ''' </summary>
    Public ReadOnly Property StudyExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyDsc", "Study")
        End Get
    End Property
    Public ReadOnly Property StudyExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyExport_ToolTip", "Download Study Template")
        End Get
    End Property
    Public ReadOnly Property StudyExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Study information.")
        End Get
    End Property

    ''' <summary>
    ''' The Prospectus and School labels below both use a bare word as their key, shared with any
    ''' other lookup of the same word.
    ''' </summary>
    Public ReadOnly Property ProspectusExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
        End Get
    End Property
    Public ReadOnly Property ProspectusExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ProspectusExport_ToolTip", "Download Prospectus Template")
        End Get
    End Property
    Public ReadOnly Property ProspectusExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ProspectusExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Prospectus information.")
        End Get
    End Property

    Public ReadOnly Property SchoolExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("School", "School")
        End Get
    End Property
    Public ReadOnly Property SchoolExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolExport_ToolTip", "Download School Template")
        End Get
    End Property
    Public ReadOnly Property SchoolExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your School information. This includes details of school contacts.")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other tooltips, the Organisation tooltip's English text says "Save" rather than
    ''' "Download". The key is specific to this property.
    ''' </summary>
    Public ReadOnly Property OrganisationExport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrganisationExport_Label", "Organisation")
        End Get
    End Property
    Public ReadOnly Property OrganisationExport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("OrganisationExport_ToolTip", "Save Organisation Template")
        End Get
    End Property
    Public ReadOnly Property OrganisationExportDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrganisationExportDsc_Label", "Save a copy of an empty spreadsheet to populate with your Organisation information. This includes details of Organisation contacts.")
        End Get
    End Property


    ''' <summary>
    ''' A standalone caption. Unlike the per-template label sets above, it has no matching tooltip
    ''' or description property.
    ''' </summary>
    Public ReadOnly Property SelectActivitiesImport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectActivitiesImport_Label", "Activities")
        End Get
    End Property

    Public ReadOnly Property SelectImportTemplates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectImportTemplates_Label", "Select the Templates to import")
        End Get
    End Property


    ''' <summary>
    ''' These captions belong to the Validate, CrossRef and Commit stages. ProcessCommandAsync
    ''' handles command strings with the same three names.
    ''' </summary>
    Public ReadOnly Property StartValidation_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartValidation_Label", "Start Validation")
        End Get
    End Property
    Public ReadOnly Property ShowDetails_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ShowDetails_ToolTip", "Click to show details")
        End Get
    End Property
    Public ReadOnly Property StartCrossRef_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartCrossRef_Label", "Start Cross Reference")
        End Get
    End Property

    Public ReadOnly Property StartCommit_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartCommit_Label", "Start Commit")
        End Get
    End Property

    ''' <summary>
    ''' The second argument is True only when the data manager instance is the Import one.
    ''' </summary>
    Public ReadOnly Property DefaultFolder As String
        Get
            ' Computed on every read rather than stored. An export calls it once for the target
            ' path in SaveTemplateFile and again for the "Exported to" message.
            Return Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Import)
        End Get
    End Property

    ''' <summary>
    ''' These Import flags are set True by the constructor, but the Validate stage decides which
    ''' sheets to build from the template names, not from these flags.
    ''' </summary>
    Private m_ImportTeachers As Boolean

    ''' <summary>
    ''' All the Import flags raise PrevVisible and NextVisible so bound buttons re-evaluate when
    ''' they change.
    ''' </summary>
    Public Property ImportTeachers As Boolean
        Get
            Return m_ImportTeachers
        End Get
        Set(value As Boolean)
            ' Neither NextVisible nor PrevVisible reads any Import flag, so these notifications
            ' never change either button's state on their own.
            If ChangePropertyValue(m_ImportTeachers, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property

    Private m_ImportActivity As Boolean

    Public Property ImportActivity As Boolean
        Get
            Return m_ImportActivity
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportActivity, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Private m_ImportInstruments As Boolean

    Public Property ImportInstruments As Boolean
        Get
            Return m_ImportInstruments
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportInstruments, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Private m_ImportGroups As Boolean

    Public Property ImportGroups As Boolean
        Get
            Return m_ImportGroups
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportGroups, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Private m_ImportStudy As Boolean

    Public Property ImportStudy As Boolean
        Get
            Return m_ImportStudy
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportStudy, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")

            End If
        End Set
    End Property
    Private m_ImportProspectus As Boolean

    Public Property ImportProspectus As Boolean
        Get
            Return m_ImportProspectus
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportProspectus, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")

            End If
        End Set
    End Property
    Private m_ImportSchool As Boolean

    Public Property ImportSchool As Boolean
        Get
            Return m_ImportSchool
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportSchool, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")

            End If
        End Set
    End Property
    Private m_ImportOrganisation As Boolean

    Public Property ImportOrganisation As Boolean
        Get
            Return m_ImportOrganisation
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ImportOrganisation, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of these fields is handed unchanged to the matching sheet's SpreadsheetFileName when
    ''' the Validate stage is entered.
    ''' </summary>
    Private m_TeacherTemplateName As String
    Private m_ActivityTemplateName As String
    Private m_InstrumentTemplateName As String
    Private m_GroupTemplateName As String
    Private m_StudyTemplateName As String
    Private m_ProspectusTemplateName As String
    Private m_SchoolTemplateName As String
    Private m_OrganisatonTemplateName As String
    ''' <summary>
    ''' An empty or Nothing name means this template is not imported. The Validate stage only
    ''' builds a sheet for names that are set.
    ''' </summary>
    Public Property TeacherTemplateName As String
        Get
            Return m_TeacherTemplateName
        End Get
        Set(value As String)
            ' As with the Import flags, neither button getter reads the template names.
            ' NextVisible stays True on SelectTemplates whatever these names hold.
            If ChangePropertyValue(m_TeacherTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property ActivityTemplateName As String
        Get
            Return m_ActivityTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property InstrumentTemplateName As String
        Get
            Return m_InstrumentTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InstrumentTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property GroupTemplateName As String
        Get
            Return m_GroupTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_GroupTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property StudyTemplateName As String
        Get
            Return m_StudyTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_StudyTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property ProspectusTemplateName As String
        Get
            Return m_ProspectusTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ProspectusTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    Public Property SchoolTemplateName As String
        Get
            Return m_SchoolTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SchoolTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Spelled "Organisaton" throughout. The Validate stage reads it under this exact name, so a
    ''' binding must use the same spelling.
    ''' </summary>
    Public Property OrganisatonTemplateName As String
        Get
            Return m_OrganisatonTemplateName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_OrganisatonTemplateName, value, "") Then
                RaisePropertyChanged()
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("NextVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stage title. Any value not listed returns an empty string.
    ''' </summary>
    Public ReadOnly Property ImportStageDsc As String
        Get
            ' Holds no state of its own: the title depends only on ImportStage at the moment of
            ' the read.
            Select Case ImportStage
                Case ImportStageEnum.Introduction
                    Return XperiosLanguage.GetLanguageString("IntroductionTitle_Label", "Introduction")
                Case ImportStageEnum.ExportTemplates
                    ' Reuses the ExportTemplates_Label key that the ExportTemplates_Label property
                    ' also reads, so both show the same text.
                    Return XperiosLanguage.GetLanguageString("ExportTemplates_Label", "Export Templates")
                Case ImportStageEnum.SelectTemplates
                    Return XperiosLanguage.GetLanguageString("SelectTemplatesTitle_Label", "Select Templates")
                Case ImportStageEnum.Validate
                    Return XperiosLanguage.GetLanguageString("ValidateTemplatesTitle_Label", "Validate Templates")
                Case ImportStageEnum.CrossRef
                    Return XperiosLanguage.GetLanguageString("CrossRefTemplatesTitle_Label", "Cross Ref Templates")
                Case ImportStageEnum.Commit
                    Return XperiosLanguage.GetLanguageString("CommitTemplatesTitle_Label", "Commit Templates")
                Case ImportStageEnum.Finished
                    Return XperiosLanguage.GetLanguageString("Finished_Label", "Finished")

                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The constructor never assigns ImportStage, so the Introduction entry work in the setter does
    ''' not run for the first stage. The export Visible flags start False anyway, since that is the
    ''' Boolean default.
    ''' </summary>
    Private m_ImportStage As ImportStageEnum

    Public Property ImportStage As ImportStageEnum
        Get
            Return m_ImportStage
        End Get
        Set(value As ImportStageEnum)
            ' NextVisible, PrevVisible and both tooltips are derived from ImportStage, so they
            ' are raised with every stage change.
            If ChangePropertyValue(m_ImportStage, value, "") Then
                ' These notifications are raised before the Select Case below does the entry work
                ' for the new stage.
                RaisePropertyChanged()
                RaisePropertyChanged("NextVisible")
                RaisePropertyChanged("PrevVisible")
                RaisePropertyChanged("PrevStageTooltip")
                RaisePropertyChanged("NextStageTooltip")

                Select Case value
                    ' Hides all "Exported to" messages so a fresh pass does not show results
                    ' from an earlier export.
                    Case ImportStageEnum.Introduction
                        Me.TeacherTemplateExportedVisible = False
                        Me.ActivityTemplateExportedVisible = False
                        Me.SchoolActivityTemplateExportedVisible = False
                        Me.InstrumentTemplateExportedVisible = False
                        Me.GroupTemplateExportedVisible = False
                        Me.ProspectusTemplateExportedVisible = False
                        Me.SchoolTemplateExportedVisible = False
                        Me.StudyTemplateExportedVisible = False
                        Me.OrganisationTemplateExportedVisible = False


                    ' Entering ExportTemplates or SelectTemplates does no extra work; these stages
                    ' only change which labels and buttons apply.
                    Case ImportStageEnum.ExportTemplates


                    Case ImportStageEnum.SelectTemplates


                    ' Entering Validate rebuilds the sheet list from scratch and reopens every
                    ' file. Returning here from a later stage discards earlier validation
                    ' results.
                    Case ImportStageEnum.Validate
                        Me.ValidationVisible = False
                        ' ImportSpreadSheets must already exist here. The constructor creates
                        ' it, and nothing in this class sets it back to Nothing.
                        Me.ImportSpreadSheets.Clear()
                        ' Clear empties the existing collection rather than replacing it, so the
                        ' ImportSpreadSheets setter, which would clear the current sheet, does not
                        ' run. This line clears it instead.
                        Me.CurrentSpreadsheetImportViewModel = Nothing
                        ' VB string comparison treats Nothing as equal to "", so a template
                        ' that was never picked is skipped like an empty name. Each remaining
                        ' name yields one sheet, in the order Teachers, Activity, Instruments,
                        ' Groups, Study, Prospectus, School, Organisation.
                        If Me.TeacherTemplateName <> "" Then
                            ' The new sheet gets all four settings, Parent, name, file and row
                            ' type, before it is added and opened, so Open runs with them in
                            ' place.
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Teachers"
                            Spreadsheet.SpreadsheetFileName = TeacherTemplateName
                            ' Each template kind is paired with its own row type. The pairs in the
                            ' blocks below must stay matched to the file kind each name stands
                            ' for.
                            Spreadsheet.SpreadsheetDataType = GetType(TeacherWB)
                            ' The sheet is added before Open is called. A file that fails to
                            ' open still appears in the list with IsOpen False, and
                            ' ValidateDataAsync later skips it.
                            ImportSpreadSheets.Add(Spreadsheet)
                            ' Open returns a result with Success and ErrorContext. Only Success
                            ' decides IsOpen, and the sheet stays in the list either way.
                            Dim Ret = Spreadsheet.Open(True)
                            ' A failed open is reported but does not stop the loop, so the
                            ' other templates are still opened.
                            If Not Ret.Success Then
                                ' The message uses ErrorContext.Title as its heading. IsOpen is
                                ' then set explicitly on both branches, so no earlier value
                                ' carries over.
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If


                        End If
                        ' Repeats the steps of the Teachers block for the Activity template; only
                        ' the name, file and row type differ.
                        If Me.ActivityTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Activity"
                            Spreadsheet.SpreadsheetFileName = ActivityTemplateName
                            ' Only one activity sheet is ever built, with PupilActivityWB as its
                            ' row type, whichever of the two activity exports produced the file.
                            Spreadsheet.SpreadsheetDataType = GetType(PupilActivityWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If


                        End If
                        ' Instruments block, with the same steps and InstrumentWB as its row type.
                        If Me.InstrumentTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Instruments"
                            Spreadsheet.SpreadsheetFileName = InstrumentTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(InstrumentWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If


                        End If
                        ' Groups block, using GroupWB.
                        If Me.GroupTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Groups"
                            Spreadsheet.SpreadsheetFileName = GroupTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(GroupWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If


                        End If
                        ' Study block, using StudyWB.
                        If Me.StudyTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Study"
                            Spreadsheet.SpreadsheetFileName = StudyTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(StudyWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If


                        End If
                        ' Prospectus block, using ProspectusWB. From here on, each block also
                        ' announces ImportSpreadSheets after opening its sheet.
                        If Me.ProspectusTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Prospectus"
                            Spreadsheet.SpreadsheetFileName = ProspectusTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(ProspectusWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If

                            ' ImportSpreadSheets is an ObservableCollection, whose Add already
                            ' raises its own CollectionChanged event. This line additionally
                            ' raises PropertyChanged for the property name.
                            RaisePropertyChanged("ImportSpreadSheets")
                        End If
                        ' School block, using SchoolWB.
                        If Me.SchoolTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "School"
                            Spreadsheet.SpreadsheetFileName = SchoolTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(SchoolWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If

                            RaisePropertyChanged("ImportSpreadSheets")
                        End If

                        ' Organisation block, the last in the order, using OrganisationWB.
                        If Me.OrganisatonTemplateName <> "" Then
                            Dim Spreadsheet = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
                            Spreadsheet.Parent = Me
                            Spreadsheet.SpreadsheetName = "Organisation"
                            Spreadsheet.SpreadsheetFileName = OrganisatonTemplateName
                            Spreadsheet.SpreadsheetDataType = GetType(OrganisationWB)
                            ImportSpreadSheets.Add(Spreadsheet)
                            Dim Ret = Spreadsheet.Open(True)
                            If Not Ret.Success Then
                                BaseViewModel.DisplayErrorMessage(Ret.ErrorContext.Title, Ret.ErrorContext, True, Nothing)
                                Spreadsheet.IsOpen = False
                            Else
                                Spreadsheet.IsOpen = True
                            End If

                            RaisePropertyChanged("ImportSpreadSheets")
                        End If

                    ' Every sheet is reset on entry, including any that never opened, so
                    ' results from an earlier pass through this stage are not reused.
                    Case ImportStageEnum.CrossRef
                        Me.CrossRefVisible = False
                        Me.CurrentSpreadsheetImportViewModel = Nothing
                        For Each Spreadsheet In Me.ImportSpreadSheets
                            Spreadsheet.Reset()
                        Next
                    ' Same reset as CrossRef, applied on entry to Commit.
                    Case ImportStageEnum.Commit
                        Me.CommitVisible = False
                        Me.CurrentSpreadsheetImportViewModel = Nothing
                        For Each Spreadsheet In Me.ImportSpreadSheets
                            Spreadsheet.Reset()
                        Next

                    ' Finished has no entry work. Both NextVisible and PrevVisible fall to Case
                    ' Else there and return False, so the wizard shows neither button.
                    Case ImportStageEnum.Finished


                End Select

            End If
        End Set
    End Property


    ''' <summary>
    ''' Caption of the Next button. It does not change with the stage; NextStageTooltip carries the
    ''' stage-specific wording.
    ''' </summary>
    Public ReadOnly Property NextDsc As String
        Get
            Return XperiosLanguage.GetLanguageString("NextStage_Label", "Next Stage")
        End Get
    End Property


    ''' <summary>
    ''' Finished and any value not listed give an empty tooltip.
    ''' </summary>
    Public ReadOnly Property NextStageTooltip As String
        Get
            ' Each tooltip describes the step that Next would take from the current stage, so
            ' Commit's text describes finishing.
            Select Case ImportStage
                Case ImportStageEnum.Introduction
                    Return XperiosLanguage.GetLanguageString("SelectOption_ToolTip", "Select Option")
                Case ImportStageEnum.ExportTemplates
                    Return XperiosLanguage.GetLanguageString("SelectData_ToolTip", "Select Data to Import")
                Case ImportStageEnum.SelectTemplates
                    Return XperiosLanguage.GetLanguageString("ValidateTemplates_ToolTip", "ValidateAsync the Selected templates")
                Case ImportStageEnum.Validate
                    Return XperiosLanguage.GetLanguageString("CrossRefTemplates_ToolTip", "Cross reference the imported data with existing data")
                Case ImportStageEnum.CrossRef
                    Return XperiosLanguage.GetLanguageString("CommitTemplates_ToolTip", "Commit the imported data to the database")
                Case ImportStageEnum.Commit
                    Return XperiosLanguage.GetLanguageString("Complete_ToolTip", "Complete the process")
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the Next button is shown. Forward does not check this itself.
    ''' </summary>
    Public ReadOnly Property NextVisible As Boolean
        Get
            Select Case ImportStage
                Case ImportStageEnum.Introduction
                    ' Neither of these stages has a Forward case, so hiding Next keeps the button
                    ' from offering a step that ProcessCommandAsync would ignore.
                    Return False
                Case ImportStageEnum.ExportTemplates
                    Return False
                ' From SelectTemplates, Next is always shown, even if no template name is set.
                ' Validate then builds an empty list and blocks moving on.
                Case ImportStageEnum.SelectTemplates
                    Return True
                ' Validate can only move forward when there is at least one sheet and every
                ' sheet reports zero issues. An empty list blocks it rather than passing by
                ' default.
                Case ImportStageEnum.Validate
                    ' For example, three sheets with IssuesFound of 0, 0 and 2 return False at the
                    ' third sheet. Three sheets with 0, 0 and 0 reach Return True.
                    If Me.ImportSpreadSheets.Count = 0 Then
                        Return False
                    End If
                    For Each Spreadsheet In Me.ImportSpreadSheets
                        If Spreadsheet.IssuesFound > 0 Then Return False
                    Next
                    Return True
                ' Every sheet must have passed cross-reference, and an empty list blocks
                ' moving forward.
                Case ImportStageEnum.CrossRef
                    ' For example, with CrossRefPassed True, False, True, the loop returns False
                    ' at the second sheet. Only an all-True list reaches Return True.
                    If Me.ImportSpreadSheets.Count = 0 Then
                        Return False
                    End If
                    For Each Spreadsheet In Me.ImportSpreadSheets
                        If Not Spreadsheet.CrossRefPassed Then Return False
                    Next
                    Return True
                ' On the Commit stage, Next (shown as "Complete") needs every sheet committed.
                Case ImportStageEnum.Commit
                    ' CommitPassed is checked the same way: any sheet not yet committed keeps the
                    ' wizard from moving on to Finished.
                    If Me.ImportSpreadSheets.Count = 0 Then
                        Return False
                    End If
                    For Each Spreadsheet In Me.ImportSpreadSheets
                        If Not Spreadsheet.CommitPassed Then Return False
                    Next
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property PrevDsc As String
        Get
            Return XperiosLanguage.GetLanguageString("PreviousStage_Label", "Previous Stage")
        End Get
    End Property

    Public ReadOnly Property PrevStageTooltip As String
        Get
            ' The tooltips follow the Back handler: ExportTemplates and SelectTemplates both
            ' return to Introduction and share the same key.
            Select Case ImportStage

                Case ImportStageEnum.ExportTemplates
                    Return XperiosLanguage.GetLanguageString("ReturnIntro_ToolTip", "Return to Introduction")

                Case ImportStageEnum.SelectTemplates
                    Return XperiosLanguage.GetLanguageString("ReturnIntro_ToolTip", "Return to Introduction")

                Case ImportStageEnum.Validate
                    Return XperiosLanguage.GetLanguageString("ReturnToSelect_ToolTip", "Return to the Select template Stage")
                Case ImportStageEnum.CrossRef
                    Return XperiosLanguage.GetLanguageString("ReturnToValidate_ToolTip", "Return to the ValidateAsync Stage")
                Case ImportStageEnum.Commit
                    Return XperiosLanguage.GetLanguageString("ReturnToCrossRef_ToolTip", "Return to the Cross Reference Stage")
                Case Else
                    Return ""
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Decides whether the Back button is shown.
    ''' </summary>
    Public ReadOnly Property PrevVisible As Boolean
        Get
            Select Case ImportStage
                ' These four stages always show Back, whatever the sheets' states.
                Case ImportStageEnum.ExportTemplates, ImportStageEnum.SelectTemplates, ImportStageEnum.Validate, ImportStageEnum.CrossRef
                    Return True

                ' Once every sheet commits with no issues, Back is hidden, so a committed
                ' import cannot be stepped back into.
                Case ImportStageEnum.Commit
                    ' For example, sheets with IssuesFound of 0 and 1 show Back, while all zeros
                    ' hide it. An empty list also hides it, because the loop never reaches Return
                    ' True.
                    For Each Spreadsheet In Me.ImportSpreadSheets
                        If Spreadsheet.IssuesFound > 0 Then Return True
                    Next
                    Return False

                ' Introduction and Finished have no previous stage.
                Case Else
                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' The "Exported to" texts below are set only by successful exports. Entering Introduction
    ''' hides them through the Visible flags but leaves the text, which the next successful export
    ''' overwrites.
    ''' </summary>
    Private m_TeacherTemplateExported As String

    Public Property TeacherTemplateExported As String
        Get
            Return m_TeacherTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TeacherTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Private m_GroupTemplateExported As String

    Public Property GroupTemplateExported As String
        Get
            Return m_GroupTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_GroupTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_StudyTemplateExported As String

    Public Property StudyTemplateExported As String
        Get
            Return m_StudyTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_StudyTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_InstrumentTemplateExported As String

    Public Property InstrumentTemplateExported As String
        Get
            Return m_InstrumentTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InstrumentTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_ActivityTemplateExported As String

    Public Property ActivityTemplateExported As String
        Get
            Return m_ActivityTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The school-activity export has its own message and flag, even though it writes the same file
    ''' as the pupil-activity export.
    ''' </summary>
    Private m_SchoolActivityTemplateExported As String

    Public Property SchoolActivityTemplateExported As String
        Get
            Return m_SchoolActivityTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SchoolActivityTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ProspectusTemplateExported As String

    Public Property ProspectusTemplateExported As String
        Get
            Return m_ProspectusTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ProspectusTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_SchoolTemplateExported As String

    Public Property SchoolTemplateExported As String
        Get
            Return m_SchoolTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SchoolTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_OrganisationTemplateExported As String

    Public Property OrganisationTemplateExported As String
        Get
            Return m_OrganisationTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(m_OrganisationTemplateExported, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each Visible flag below goes True after a successful export of its template and False
    ''' whenever the Introduction stage is entered.
    ''' </summary>
    Private m_TeacherTemplateExportedVisible As Boolean

    Public Property TeacherTemplateExportedVisible As Boolean
        Get
            Return m_TeacherTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_TeacherTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_GroupTemplateExportedVisible As Boolean

    Public Property GroupTemplateExportedVisible As Boolean
        Get
            Return m_GroupTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_GroupTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_StudyTemplateExportedVisible As Boolean

    Public Property StudyTemplateExportedVisible As Boolean
        Get
            Return m_StudyTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_StudyTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_InstrumentTemplateExportedVisible As Boolean

    Public Property InstrumentTemplateExportedVisible As Boolean
        Get
            Return m_InstrumentTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InstrumentTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ActivityTemplateExportedVisible As Boolean

    Public Property ActivityTemplateExportedVisible As Boolean
        Get
            Return m_ActivityTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ActivityTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_SchoolActivityTemplateExportedVisible As Boolean

    Public Property SchoolActivityTemplateExportedVisible As Boolean
        Get
            Return m_SchoolActivityTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SchoolActivityTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_ProspectusTemplateExportedVisible As Boolean

    Public Property ProspectusTemplateExportedVisible As Boolean
        Get
            Return m_ProspectusTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ProspectusTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Private m_SchoolTemplateExportedVisible As Boolean

    Public Property SchoolTemplateExportedVisible As Boolean
        Get
            Return m_SchoolTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SchoolTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_OrganisationTemplateExportedVisible As Boolean

    Public Property OrganisationTemplateExportedVisible As Boolean
        Get
            Return m_OrganisationTemplateExportedVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_OrganisationTemplateExportedVisible, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every template type starts selected. The sheet list is created last, and its setter also
    ''' clears the current sheet.
    ''' </summary>
    Public Sub New()
        ' The Import flag setters run while ImportSpreadSheets is still Nothing and raise
        ' NextVisible and PrevVisible. This works only because the stage is Introduction at that
        ' point, and neither getter's Introduction branch touches the list. Keep that order if the
        ' initial stage changes.
        MyBase.New
        SelectedTabIndex = 0

        DefineMenuToolBar()
        Me.ImportTeachers = True
        Me.ImportActivity = True
        Me.ImportInstruments = True
        Me.ImportGroups = True
        Me.ImportStudy = True
        Me.ImportProspectus = True
        Me.ImportSchool = True
        Me.ImportOrganisation = True

        Me.ImportSpreadSheets = New ObservableCollection(Of ISpreadsheetImportViewModel)

    End Sub


    ''' <summary>
    ''' Sheets hold this view model as Parent. A sheet can call Refresh after its own state
    ''' changes so the wizard re-evaluates the Next button.
    ''' </summary>
    Public Sub Refresh() Implements IDataImportViewModel.Refresh
        ' Only NextVisible is raised. PrevVisible, which on the Commit stage depends on
        ' IssuesFound, is re-raised separately by the Commit command.
        RaisePropertyChanged(NameOf(NextVisible))  'This is all that is needed
    End Sub


    ''' <summary>
    ''' Every toolbar tool is hidden in this dialog. The result is never Nothing.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Select Case ToolBarItemKey
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Copies an embedded template to DefaultFolder under its own file name. Returns False,
    ''' after showing an error, on any failure.
    ''' </summary>
    Private Function SaveTemplateFile(ResourceName As String) As Boolean
        Try
            ' GetExecutingAssembly returns the assembly that holds this class. The templates must
            ' therefore be embedded in this project, and its name forms the resource prefix.
            Dim a = Assembly.GetExecutingAssembly()
            ' The resource name is the assembly name, a dot, and the file name. For example,
            ' assembly "App" with "TeacherTemplate.xlsx" gives "App.TeacherTemplate.xlsx". The
            ' .xlsx file must be embedded under exactly that name.
            Using resource As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(a.GetName.Name & "." & ResourceName)
                ' FileMode.Create overwrites any earlier export with the same name in
                ' DefaultFolder.
                Using file = New FileStream(Path.Combine(DefaultFolder, ResourceName), FileMode.Create, FileAccess.Write)
                    ' If the resource is missing, GetManifestResourceStream returns Nothing
                    ' and this line throws. The Catch below turns that into a message and a
                    ' False result.
                    resource.CopyTo(file)
                End Using
            End Using
            ' The callers only show the "Exported to" text when this returns True.
            Return True
        Catch ex As Exception
            ' Also catches file system errors, such as DefaultFolder not existing or the target
            ' file being held open elsewhere. FileStream throws in both cases.
            BaseViewModel.DisplayErrorMessage("Can't Create Template", ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a new instance on every read.
    ''' </summary>
    Public Shared ReadOnly Property DataImportViewModel_DesignMode As DataImportViewModel
        Get
            ' Runs the full constructor, including DefineMenuToolBar and the Import flag setters,
            ' each time a designer reads it.
            Return New DataImportViewModel()
        End Get
    End Property


    ''' <summary>
    ''' The activity-service collections below are Nothing until assigned, because the constructor
    ''' sets none of them.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection

    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Private m_DiaryViewModelCollection As DiaryViewModelCollection

    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always False in this wizard.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' A constant, like IsChildOnScheduleView, that depends on no state in this class.
    ''' </summary>
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Reads PupilActivityViewModelCollection, which the constructor does not set. It must be
    ''' assigned before this property is read.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            ' Also a constant False, whatever the state of the collections.
            Return False
        End Get
    End Property



    'Commands...

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' CStr turns a Nothing Param into Nothing, which matches no case, so only the base class
        ' handles it. A Param that cannot convert to String makes CStr throw before any case runs.
        Select Case CStr(Param)
            Case "Back"
                ' Back on Introduction or Finished matches no case and leaves the stage unchanged.
                Select Case Me.ImportStage
                    Case ImportStageEnum.ExportTemplates, ImportStageEnum.SelectTemplates
                        Me.ImportStage = ImportStageEnum.Introduction

                    ' The sheets are cleared on the way back so none stay listed against the
                    ' template selection. The Validate setter also clears them when the stage
                    ' is entered again.
                    Case ImportStageEnum.Validate
                        Me.ImportSpreadSheets.Clear()
                        Me.ImportStage = ImportStageEnum.SelectTemplates

                    Case ImportStageEnum.CrossRef
                        Me.ImportStage = ImportStageEnum.Validate
                    Case ImportStageEnum.Commit
                        ' Going back from Commit re-enters CrossRef, whose entry work resets every
                        ' sheet, including those that already committed.
                        Me.ImportStage = ImportStageEnum.CrossRef
                End Select

            ' This handler advances without checking NextVisible. The only guard is the
            ' visibility of the bound Next button.
            Case "Forward"
                ' Forward on Introduction, ExportTemplates or Finished matches no case, so nothing
                ' changes.
                Select Case Me.ImportStage
                    Case ImportStageEnum.SelectTemplates
                        Me.ImportStage = ImportStageEnum.Validate
                    Case ImportStageEnum.Validate

                        Me.ImportStage = ImportStageEnum.CrossRef

                    Case ImportStageEnum.CrossRef
                        Me.ImportStage = ImportStageEnum.Commit
                    Case ImportStageEnum.Commit
                        ' Reaching Finished hides both buttons, because both getters fall to Case
                        ' Else.
                        Me.ImportStage = ImportStageEnum.Finished

                End Select
            ' Introduction and ExportTemplates are left through these two commands, not
            ' through Forward, which has no case for them.
            Case "ExportTemplates"
                Me.ImportStage = ImportStageEnum.ExportTemplates
            Case "ImportTemplates"
                Me.ImportStage = ImportStageEnum.SelectTemplates
            ' Each export sets its message and visibility flag only on success. The
            ' Introduction stage resets all the flags.
            Case "TeacherExport"
                ' The message re-reads DefaultFolder, so it names the folder that was current just
                ' after the file was written.
                If SaveTemplateFile("TeacherTemplate.xlsx") Then
                    Me.TeacherTemplateExported = "Exported to " & DefaultFolder
                    TeacherTemplateExportedVisible = True
                End If
            Case "PupilActivityExport"
                If SaveTemplateFile("ActivityTemplate.xlsx") Then
                    Me.ActivityTemplateExported = "Exported to " & DefaultFolder
                    ActivityTemplateExportedVisible = True
                End If
            Case "SchoolActivityExport"
                ' Writes the same ActivityTemplate.xlsx as PupilActivityExport. FileMode.Create
                ' means whichever export runs second overwrites the first copy.
                If SaveTemplateFile("ActivityTemplate.xlsx") Then
                    Me.SchoolActivityTemplateExported = "Exported to " & DefaultFolder
                    SchoolActivityTemplateExportedVisible = True
                End If
            Case "InstrumentExport"
                If SaveTemplateFile("InstrumentTemplate.xlsx") Then
                    Me.InstrumentTemplateExported = "Exported to " & DefaultFolder
                    InstrumentTemplateExportedVisible = True
                End If
            Case "GroupExport"
                ' The file name here is GroupMembershipTemplate.xlsx, so the embedded resource
                ' must carry that name, not one built from "Group".
                If SaveTemplateFile("GroupMembershipTemplate.xlsx") Then
                    Me.GroupTemplateExported = "Exported to " & DefaultFolder
                    GroupTemplateExportedVisible = True
                End If
            Case "StudyExport"
                If SaveTemplateFile("StudyTemplate.xlsx") Then
                    Me.StudyTemplateExported = "Exported to " & DefaultFolder
                    StudyTemplateExportedVisible = True
                End If
            Case "ProspectusExport"
                If SaveTemplateFile("ProspectusTemplate.xlsx") Then
                    Me.ProspectusTemplateExported = "Exported to " & DefaultFolder
                    ProspectusTemplateExportedVisible = True
                End If
            Case "SchoolExport"
                If SaveTemplateFile("SchoolTemplate.xlsx") Then
                    Me.SchoolTemplateExported = "Exported to " & DefaultFolder
                    SchoolTemplateExportedVisible = True
                End If
            Case "OrganisationExport"
                If SaveTemplateFile("OrganisationTemplate.xlsx") Then
                    Me.OrganisationTemplateExported = "Exported to " & DefaultFolder
                    OrganisationTemplateExportedVisible = True
                End If
            Case "Validate"
                ' The panel is made visible before the await so it shows while validation
                ' runs.
                Me.ValidationVisible = True
                ' If any sheet's validation throws, the Await rethrows here, and the rest of this
                ' function, including the base-class call, is skipped.
                Await ValidateDataAsync()
                RaisePropertyChanged("ImportSpreadSheetProgressMessages")

            Case "CrossRef"
                ' With no sheets, cross-reference and commit do nothing, and their panels stay
                ' hidden.
                If Me.ImportSpreadSheets.Count > 0 Then
                    Me.CrossRefVisible = True
                    Await CrossRefDataAsync()
                    RaisePropertyChanged("ImportSpreadSheetProgressMessages")
                End If
            Case "Commit"
                If Me.ImportSpreadSheets.Count > 0 Then
                    Me.CommitVisible = True
                    Await CommitDataAsync()


                    RaisePropertyChanged("ImportSpreadSheetProgressMessages")
                    ' PrevVisible on the Commit stage depends on each sheet's IssuesFound after
                    ' committing, so it is re-raised once the run ends.
                    RaisePropertyChanged("PrevVisible")

                End If
        End Select
        ' Every command, handled here or not, is also passed to the base class.
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
    ''' <summary>
    ''' Runs validation on every open sheet that still needs it, then re-evaluates the Next
    ''' button.
    ''' </summary>
    Private Async Function ValidateDataAsync() As Task
        Dim Tasks As New List(Of Task)
        ' The detail panel is cleared before any sheet starts, so no sheet's issues stay shown
        ' while validation changes them.
        Me.CurrentSpreadsheetImportViewModel = Nothing
        ' Only sheets that opened are validated. Sheets that already passed, or are still
        ' running from an earlier request, are skipped so one sheet never has two validations
        ' running at once.
        For Each Spreadsheet In Me.ImportSpreadSheets.Where(Function(x) x.IsOpen)
            ' The Catch only sees exceptions thrown while the flags are read or the task is
            ' queued. A failure inside ValidateExcelAsync surfaces later from Task.WhenAll
            ' instead.
            Try
                If Not Spreadsheet.ValidationPassed AndAlso Not Spreadsheet.Processing Then 'kluldge to fix multiple validations at startup
                    ' Task.Run moves each sheet's validation off the calling thread, so the
                    ' sheets validate in parallel.
                    Dim t = Task.Run(Async Function() Await Spreadsheet.ValidateExcelAsync)
                    ' Task.Run's Func(Of Task) overload returns a proxy task that completes only
                    ' when ValidateExcelAsync's own task completes, so WhenAll waits for the whole
                    ' validation, not just its start.
                    Tasks.Add(t)
                End If
            Catch ex As Exception
                ' The failure is logged on the sheet instead of being rethrown, so the loop
                ' goes on and the other sheets are still queued.
                Spreadsheet.LogIssue(-1, 0, "", "Can't Open Spreadsheet " & ex.Message)
            End Try

        Next

        ' Task.WhenAll is skipped when nothing was queued. NextVisible is raised either way,
        ' so the button always reflects the current results.
        If Tasks.Count > 0 Then
            ' WhenAll waits for every queued sheet, even after one fails, and then rethrows that
            ' sheet's exception.
            Await Task.WhenAll(Tasks.ToArray)
        End If
        ' This line is not reached if WhenAll throws, so in that case NextVisible is not re-raised
        ' here.
        RaisePropertyChanged("NextVisible")

    End Function

    ''' <summary>
    ''' Runs cross-reference on every sheet that has not passed yet, then re-evaluates the Next
    ''' button.
    ''' </summary>
    Private Async Function CrossRefDataAsync() As Task
        Dim Tasks As New List(Of Task)

        ' The detail view is cleared before the run so no sheet's issues stay displayed while
        ' its results change.
        Me.CurrentSpreadsheetImportViewModel = Nothing
        ' Unlike ValidateDataAsync, this loop does not filter on IsOpen. A sheet that failed to
        ' open is still queued if it has not passed cross-reference.
        For Each Spreadsheet In Me.ImportSpreadSheets

            ' Sheets that already passed or are mid-run are skipped, so pressing the command
            ' again only retries the ones that failed.
            If Not Spreadsheet.CrossRefPassed AndAlso Not Spreadsheet.Processing Then
                ' CrossRefExcelAsync is called directly, without Task.Run. Each call runs on
                ' the calling context up to its first await before the next sheet starts.
                Tasks.Add(Spreadsheet.CrossRefExcelAsync)
            End If
        Next
        If Tasks.Count > 0 Then
            ' Awaiting WhenAll rethrows the first exception from any sheet, after all of them
            ' have finished.
            Await Task.WhenAll(Tasks.ToArray)
        End If
        ' As in validation, this notification only follows a run in which no sheet threw.
        RaisePropertyChanged("NextVisible")

    End Function
    ''' <summary>
    ''' Commits every sheet that has not committed yet, then re-evaluates the Next button.
    ''' </summary>
    Private Async Function CommitDataAsync() As Task
        Dim Tasks As New List(Of Task)
        ' The detail selection is cleared before committing, as before the other two runs.
        Me.CurrentSpreadsheetImportViewModel = Nothing
        For Each Spreadsheet In Me.ImportSpreadSheets
            ' Already committed sheets are skipped, so running Commit again does not commit a
            ' sheet twice from this wizard.
            If Not Spreadsheet.CommitPassed AndAlso Not Spreadsheet.Processing Then
                ' Each commit starts when CommitExcelAsync is called. The loop only collects the
                ' returned tasks for the single wait below.
                Tasks.Add(Spreadsheet.CommitExcelAsync)

            End If
        Next
        ' WhenAll is only awaited when at least one commit was started.
        If Tasks.Count > 0 Then
            Await Task.WhenAll(Tasks.ToArray)
        End If
        ' This notification makes the Commit stage's Next, which leads to Finished, appear once
        ' every sheet reports CommitPassed.
        RaisePropertyChanged("NextVisible")
    End Function
End Class
