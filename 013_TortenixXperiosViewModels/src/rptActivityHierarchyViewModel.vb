' Configures a single activity hierarchy report. Outside design mode, the constructor sets the
' starting state. DefineReports then builds one TortenixReport from a report resource in this
' assembly, points it at a named query, and stamps it with business details and a title. The
' report is added to DefinedReports only when it loads without an error status.
Imports System.ComponentModel
Imports System.Reflection
Imports Tortenix.Xperios.Core

Public Class rptActivityHierarchyViewModel
  Inherits ReportBaseViewModel

#Region "Constructors / Destructors"

  Public Sub New()
    MyBase.New()

    ' DefineInitialState below overwrites this value whenever the constructor is not in design
    ' mode, so the class-name text remains only in the designer.
    ItemTypeDsc = "rptActivityHierarchyViewModel"

    If Not (Bootstrapper.IsDesignMode) Then
      DefineInitialState()
      LoadAutoLookups()
      LoadLookups()
    End If
  End Sub

#End Region

#Region "Public Methods"

  Public Overrides Sub DefineInitialState()
    MyBase.DefineInitialState()

    ItemTypeDsc = "Print Activity Hierarchy Report"

  End Sub

  Public Overrides Function DefineReports() As Boolean

    Dim reportType As String = "Activity Hierarchy Report"
    ' The layout is loaded by resource name from the executing assembly, and the result is checked
    ' through ErrorStatus before any field is set.
    Dim newReport As TortenixReport = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_ActivityHierarchy")
    If Not newReport.ErrorStatus Then

      newReport.ReportSQLCommand.Commandtext = "BIQuery_ActivityHierarchy"
      ' Business name, email, telephone and title are read from the current configuration at the
      ' moment DefineReports runs. Later configuration changes are not reflected in a report that
      ' has already been defined.
      newReport.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
      newReport.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
      newReport.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
      newReport.RunTimeLocalFields.Add("__ReportTitle", reportType)

      DefinedReports.Add(newReport)
      Return True
    Else
      Return False
    End If

  End Function

#End Region

#Region "Public Properties"

  Public ReadOnly Property Help_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Help_ToolTip", "Show Help for this Window")
    End Get
  End Property
  Public ReadOnly Property DisplayReport_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DisplayReport_ToolTip", "Display Report")
    End Get
  End Property
  Public ReadOnly Property EventDates_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("EventDates_Label", "Events running between dates")
    End Get
  End Property
    Private _AddInfoVisible As Boolean = False

    Public Property AddInfoVisible As Boolean
        Get
            Return _AddInfoVisible
        End Get
        Set(value As Boolean)
            _AddInfoVisible = value
        End Set
    End Property
#End Region

#Region "Commands"

#End Region

End Class
