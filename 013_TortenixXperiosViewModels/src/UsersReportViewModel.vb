' Backs a report screen that prints the users list. It supplies localized tooltip and label text
' and a flag that decides whether the additional-info area shows. DefineReports builds one
' TortenixReport from the executing assembly. It binds the report to a stored query, stamps it
' with the business details from the current configuration and registers it in the base class's
' DefinedReports. The constructor fills the lookups only outside design mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UsersReportViewModel
    Inherits ReportBaseViewModel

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
    ''' <summary>
    ''' True only while no saved record is shown (ID is Guid.Empty) and the menu item is absent or
    ''' of type RecordCard. For example, an empty ID opened from a RecordCard item gives True, and
    ''' any non-empty ID gives False whatever the menu item is.
    ''' </summary>
    Public ReadOnly Property AddInfoVisible As Boolean
        Get
            If Me.ID = Guid.Empty Then
                If MenuItem Is Nothing OrElse MenuItem.ItemType = MenuCommandType.RecordCard Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public Sub New()
        ItemTypeDsc = "Print Users Details"
        ' The designer skips the lookup loads, so the view model can be built there without
        ' reaching the data layer.
        If Not Bootstrapper.IsDesignMode Then
            Me.LoadAutoLookups()
            Me.LoadLookups()
        End If
    End Sub

    ''' <summary>
    ''' Returns False and adds nothing to DefinedReports when the "PrintUsers" definition reports an
    ''' error. Otherwise it binds the query with a single JobRole parameter set to Guid.Empty, adds
    ''' the business name, email, phone and the fixed title "Users" as local fields, and returns
    ''' True.
    ''' </summary>
    Public Overrides Function DefineReports() As Boolean
        Dim newReportDef As New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly, "PrintUsers")

        If Not newReportDef.ErrorStatus Then

            newReportDef.ReportSQLCommand.Commandtext = "BIQuery_PrintUsers"

            newReportDef.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("JobRole", Guid.Empty, GetType(Guid)))

            newReportDef.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
            newReportDef.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
            newReportDef.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
            newReportDef.RunTimeLocalFields.Add("__ReportTitle", "Users")

            DefinedReports.Add(newReportDef)

            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides ReadOnly Property ReportExplanation As String
        Get
            Return "This report will return a list of all users Lorem ipsum dolor sit amet, consectetur adipiscing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua. Ut enim ad minim veniam, quis nostrud exercitation ullamco laboris nisi ut aliquip ex ea commodo consequat. Duis aute irure dolor in reprehenderit in voluptate velit esse cillum dolore eu fugiat nulla pariatur. Excepteur sint occaecat cupidatat non proident, sunt in culpa qui officia deserunt mollit anim id est laborum"
        End Get
    End Property

    ''' <summary>
    ''' The saved record the report shows; Guid.Empty while it shows none.
    ''' </summary>
    Public Property ID As Guid

End Class
