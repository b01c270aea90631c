' View model that wraps one report period model for data binding, giving each model field a value
' getter plus label, visibility and, for dates, formatted-text companions. The model is stored in
' the base class's LKBaseModel slot through LKReportPeriodModel; every value getter reads from it
' but returns fixed mock values in design mode or while it is Nothing, so bindings never hit a
' null model. Labels and formatted values first ask the base class's user hooks and fall back to a
' localized string or a culture-formatted date. Visibility combines a user visibility check with,
' for text and date fields, whether the value is empty. EnsureItemLoadedAsync is the path that
' fills the model from a proxy lookup, and real data appears only after it (or the setter) has
' supplied a model.
Imports Tortenix.Xperios.Core

Public Class LKReportPeriodViewModel
    Inherits LKBaseViewModel
    Implements ILKReportPeriodViewModel


#Region "Model Accessors"

    ''' <summary>
    ''' The getter hands back whatever LKBaseModel holds, so assigning a different model type to
    ''' LKBaseModel elsewhere would surface here as that object. Only this property's own name is
    ''' passed to RaisePropertyChanged; the derived values (ID, dates, labels, visibilities,
    ''' DisplayName) are not named here.
    ''' </summary>
    Public Property LKReportPeriodModel As Models.LKReportPeriodModel Implements ILKReportPeriodViewModel.LKReportPeriodModel
        Get
            Return LKBaseModel
        End Get
        Set(value As Models.LKReportPeriodModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKReportPeriodModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Design mode and a missing model share one branch, so a view model created before
            ' EnsureItemLoadedAsync completes reports the placeholder Guid instead of throwing on
            ' the null model.
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Mock Value
            Else
                Return LKReportPeriodModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc fills dsc by reference and returns True when a user-supplied label
            ' exists; only when it returns False is the language lookup used, with "ReportPeriod"
            ' as key and "Report Period" as the default text.
            If Not UserGetLabelDsc("ReportPeriod", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other enum value
            ' falls through to False, so the field is shown unless something says otherwise.
            Select Case UserCodeCheckVisibility("ReportPeriod")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportPeriodDsc As String Implements ILKReportPeriodViewModel.ReportPeriodDsc
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' The mock text is non-empty, so in design mode or before loading
                ' ReportPeriodDsc_Visible evaluates to True and DisplayName shows this
                ' placeholder.
                Return "(ReportPeriodDsc Value)" 'Mock Value
            Else
                Return LKReportPeriodModel.ReportPeriodDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ReportPeriodDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ReportPeriodDsc", dsc) Then
                ' Uses its own key "ReportPeriodDsc" but the same default text as
                ' ReportPeriod_Label, so the two labels differ only when a language entry or user
                ' label distinguishes them.
                dsc = XperiosLanguage.GetLanguageString("ReportPeriodDsc", "Report Period")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ReportPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriodDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no explicit rule applies, an empty description hides the field. VB
                    ' string equality treats Nothing as equal to "", so a model whose
                    ' ReportPeriodDsc is Nothing is hidden as well.
                    If ReportPeriodDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType As System.Guid Implements ILKReportPeriodViewModel.ServiceType
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' Same placeholder Guid as ID, so design-time and not-yet-loaded instances cannot
                ' be told apart by these values.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Mock Value
            Else
                Return LKReportPeriodModel.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Unlike the text and date fields, Notspecified here does not look at the Guid value,
            ' so the field stays visible even when ServiceType is the placeholder.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromDate As Date Implements ILKReportPeriodViewModel.FromDate
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' CDate parses this literal under the current culture, giving the design-time and
                ' not-loaded date that the _Formatted and _Visible companions work from.
                Return CDate("01-Jan-2000") 'Mock Value
            Else
                Return LKReportPeriodModel.FromDate
            End If
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim dsc As String = ""
            ' UserGetFormattedValue gets first chance to supply the text; otherwise the date is
            ' formatted with the UI culture, e.g. 5 March 2024 becomes "05-Mar-24" under an
            ' English UI culture, with the month abbreviation taken from that culture.
            If Not UserGetFormattedValue("FromDate", dsc) Then
                dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("FromDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing compares it with the default Date (1 January
                    ' of year 1, midnight), so a model that never had FromDate set hides the
                    ' field; the mock date differs from that default and stays visible.
                    If FromDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate As Date Implements ILKReportPeriodViewModel.ToDate
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' Same mock date as FromDate, so in design mode the range shows as a single day.
                Return CDate("01-Jan-2000") 'Mock Value
            Else
                Return LKReportPeriodModel.ToDate
            End If
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Dim dsc As String = ""
            If Not UserGetFormattedValue("ToDate", dsc) Then
                ' Uses the same culture and "dd-MMM-yy" pattern as FromDate_Formatted, so the two
                ' ends of the period render consistently unless a user hook overrides one of them.
                dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ToDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset ToDate equals the default Date and hides the field under
                    ' Notspecified, independently of FromDate.
                    If ToDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OpenReporting As Boolean Implements ILKReportPeriodViewModel.OpenReporting
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' The mock is False, which is also the value an unset Boolean would have, so
                ' design mode shows the closed state.
                Return False 'Mock Value
            Else
                Return LKReportPeriodModel.OpenReporting
            End If
        End Get
    End Property

    Public ReadOnly Property OpenReporting_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OpenReporting", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OpenReporting", "Open Reporting")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OpenReporting_Visible As Boolean
        Get
            ' A Boolean has no empty state, so Notspecified shows the field whether the flag is
            ' True or False.
            Select Case UserCodeCheckVisibility("OpenReporting")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OpenPublish As Boolean Implements ILKReportPeriodViewModel.OpenPublish
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' Mock False, matching OpenReporting's placeholder.
                Return False 'Mock Value
            Else
                Return LKReportPeriodModel.OpenPublish
            End If
        End Get
    End Property

    Public ReadOnly Property OpenPublish_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OpenPublish", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OpenPublish", "Open Publish")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OpenPublish_Visible As Boolean
        Get
            ' Same mapping as OpenReporting_Visible: only an explicit Hide or an unrecognized enum
            ' value hides it.
            Select Case UserCodeCheckVisibility("OpenPublish")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AttendanceFromDate As Date Implements ILKReportPeriodViewModel.AttendanceFromDate
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                ' Attendance dates carry their own mock rather than reusing FromDate, though all
                ' four date mocks are the same day.
                Return CDate("01-Jan-2000") 'Mock Value
            Else
                Return LKReportPeriodModel.AttendanceFromDate
            End If
        End Get
    End Property

    Public ReadOnly Property AttendanceFromDate_Formatted() As String
        Get
            Dim dsc As String = ""
            If Not UserGetFormattedValue("AttendanceFromDate", dsc) Then
                ' Shares the "dd-MMM-yy" fallback pattern with the period dates; a user hook keyed
                ' "AttendanceFromDate" can supply different text.
                dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AttendanceFromDate)
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AttendanceFromDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AttendanceFromDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AttendanceFromDate", "Attendance From Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AttendanceFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttendanceFromDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when the attendance start equals the default
                    ' Date; no comparison with FromDate or AttendanceToDate is made.
                    If AttendanceFromDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AttendanceToDate As Date Implements ILKReportPeriodViewModel.AttendanceToDate
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                Return CDate("01-Jan-2000") 'Mock Value
            Else
                Return LKReportPeriodModel.AttendanceToDate
            End If
        End Get
    End Property

    Public ReadOnly Property AttendanceToDate_Formatted() As String
        Get
            Dim dsc As String = ""
            If Not UserGetFormattedValue("AttendanceToDate", dsc) Then
                ' Formats AttendanceToDate through its own getter, so the mock date is formatted
                ' in design mode rather than a null model being dereferenced.
                dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AttendanceToDate)
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AttendanceToDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("AttendanceToDate", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AttendanceToDate", "Attendance To Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AttendanceToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttendanceToDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same default-Date test as the other date fields, applied to the attendance
                    ' end date.
                    If AttendanceToDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive so base-class code reading Archive sees the model's flag; with no
    ''' model or in design mode it reports False.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If IsDesignMode OrElse LKReportPeriodModel Is Nothing Then
                Return False 'Mock Value
            Else
                Return LKReportPeriodModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Archive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Notspecified shows the archive flag in both states, like the other Boolean fields.
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is asked first; only an empty result (Nothing also compares equal to
            ' "") falls back to ReportPeriodDsc, which itself yields the mock text when no model
            ' is loaded.
            Dim Dsc As String = GetDisplayName()
            If Dsc = "" Then
                Return ReportPeriodDsc
            Else
                Return Dsc
            End If
        End Get
    End Property

#Region "Model Access Functions"

    ''' <summary>
    ''' The ID parameter shadows the ID property inside this method. The lookup runs only when no
    ''' model is present, so a call with a different ID on an already-loaded instance returns
    ''' without reloading or checking the ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKReportPeriodModel Is Nothing Then
            ' A new ReportPeriodProxy is created for each load; the awaited reply carries Success,
            ' a Model and a conversion to ServerReplyContext.
            Dim r = Await (New Tortenix.Xperios.DataProxy.ReportPeriodProxy).ReportPeriodLookupItemAsync(ID)
            If Not r.Success Then
                ' On failure the converted reply is returned and LKReportPeriodModel stays
                ' Nothing, so the getters keep returning mock values and a later call will try the
                ' lookup again.
                Return r.ToServerReplyContext
            End If
            ' Assigning through the property rather than LKBaseModel directly raises the change
            ' notification for LKReportPeriodModel.
            LKReportPeriodModel = r.Model
        End If
        ' The same freshly constructed reply is returned whether the model was just loaded or was
        ' already present, so callers cannot tell those two cases apart from the result.
        Return New ServerReplyContext

    End Function

#End Region




End Class
