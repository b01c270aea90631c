' Exposes one activity plan record to a bound view. Each value that implements
' ILKActivityPlanViewModel reads through to the LKActivityPlanModel held in the base class, and
' each is paired with a _Label property for display text and a _Visible property that decides
' whether the field shows; the two dates also get a _Formatted string. Label, visibility and
' format lookups go through the base class's UserGetLabelDsc, UserCodeCheckVisibility and
' UserGetFormattedValue, keyed by the field name as a string, with XperiosLanguage supplying
' default text. While Bootstrapper.IsDesignMode is set, or before EnsureItemLoadedAsync has filled
' the model through ActivityPlanProxy, the value properties return fixed literals instead of model
' data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
''' <summary>
''' Keeps no storage of its own: the loaded record lives in the base class's LKBaseModel, and every
''' getter below recomputes its result from that on each read rather than caching it.
''' </summary>
Public Class LKActivityPlanViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityPlanViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel; this is the single source every value getter
    ''' reads, so swapping it here changes what all of them return on their next read.
    ''' </summary>
    Public Property LKActivityPlanModel As Models.LKActivityPlanModel Implements ILKActivityPlanViewModel.LKActivityPlanModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As Models.LKActivityPlanModel)
            ' The model is stored before the notification is raised, so a handler that reacts by
            ' reading back through this property already sees the new record.
            MyBase.LKBaseModel = value
            ' Only the LKActivityPlanModel name is raised here; this setter raises no notification
            ' for the derived values, labels or visibility flags that read the model.
            RaisePropertyChanged("LKActivityPlanModel")
        End Set
    End Property

    ''' <summary>
    ''' Identity of the record; read by the base class through the override and shadowed inside
    ''' EnsureItemLoadedAsync by that method's parameter of the same name.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' This guard recurs in every value getter: the model is read only outside design mode
            ' and only once one is loaded, so the Else branch also covers a runtime view model
            ' whose model is still Nothing.
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ID
            Else
                ' Parsed from a constant string on every read rather than held in a field, so each
                ' call yields an equal but freshly built Guid.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

#Region "Dynamic Properties"


    ''' <summary>
    ''' Label resolution used by every _Label property: a user-supplied label wins when
    ''' UserGetLabelDsc reports True, and LabelOveride is returned as it stands after that call;
    ''' otherwise the language table is asked for the same key with English default text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim LabelOveride As String = ""
            ' LabelOveride starts as an empty string, so if UserGetLabelDsc reports True without
            ' supplying text, the label comes back empty rather than falling back to the language
            ' default.
            If UserGetLabelDsc("ActivityPlan", LabelOveride) = False Then
                ' The first argument is the lookup key and the second the text used when the
                ' language table has no entry, so with no translation for "ActivityPlan" the label
                ' reads "Activity Plan".
                LabelOveride = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule used by every _Visible property: an explicit Hide or Show setting for the
    ''' field name decides outright, and only Notspecified falls through to a per-field default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' Evaluated once per read; the setting is looked up by the literal field name, so
            ' renaming a property without changing this string would leave it governed by the old
            ' key.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For this field, and for the other non-nullable Guid, Boolean and Byte fields
                ' below, an unspecified setting shows the field unconditionally, because those
                ' values have no empty state to test.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three listed
            ' cases; the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Also serves as the fallback text for DisplayName when GetDisplayName returns nothing usable.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc As String Implements ILKActivityPlanViewModel.ActivityPlanDsc
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ActivityPlanDsc
            Else
                ' Returned both in design mode and whenever no model is loaded, so an unloaded
                ' view model shows this literal instead of an empty description.
                Return "(ActivityPlanDsc Value)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares its English default text with ActivityPlan_Label, so both labels read the same unless
    ''' the language table or a user override sets them apart.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ActivityPlanDsc", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' When visibility is unspecified, the field is hidden for an empty description and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's = operator treats a Nothing string as equal to "", so a
                    ' description that is Nothing and one that is empty both hide the field; the
                    ' same holds for every string test below.
                    If ActivityPlanDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so unlike Debtor or VenueID it never reports a missing value and its
    ''' _Visible property shows it whenever no explicit setting applies.
    ''' </summary>
    Public ReadOnly Property ServiceType As System.Guid Implements ILKActivityPlanViewModel.ServiceType
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ServiceType
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ServiceType", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, since the Guid has no missing state to test here.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable pattern shared by VenueID, GroupID, Audition, EventID, ExamSession and VATCode: a
    ''' loaded model's empty value comes back as Nothing, while design mode or a missing model
    ''' yields a fixed Guid.
    ''' </summary>
    Public ReadOnly Property Debtor As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.Debtor
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                ' The second IsNot Nothing test repeats the outer guard and cannot fail at this
                ' point; the HasValue test is what chooses between the model's value and Nothing.
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.Debtor.HasValue Then
                    Return LKActivityPlanModel.Debtor
                Else
                    ' Returns an empty Nullable(Of Guid), which is what makes Debtor_Visible hide
                    ' the field for a loaded record without a debtor.
                    Return Nothing
                End If
            Else
                ' Wrapped into a Nullable that has a value, so HasValue is True and Debtor_Visible
                ' shows the field in design mode and before a model is loaded.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("Debtor", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Combines the user setting with the value: Hide or Show decide outright, and Notspecified
    ''' shows the field only when Debtor has a value.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads Debtor again through its getter, so the result follows the same
                    ' design-mode and model-missing branches traced above.
                    If Not Debtor.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stored as an Integer; zero is the value the visibility check treats as not set.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Integer Implements ILKActivityPlanViewModel.ContactCategory
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ContactCategory
            Else
                ' A non-zero literal, so ContactCategory_Visible shows the field in design mode
                ' and before a model is loaded.
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ContactCategory", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelOveride
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the field when no explicit setting exists; a loaded record with
                    ' ContactCategory 0 is hidden while one with 3 is shown.
                    If ContactCategory = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable Guid pattern described at Debtor: Nothing for a loaded record without a
    ''' venue, a fixed Guid when none is loaded.
    ''' </summary>
    Public ReadOnly Property VenueID As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.VenueID
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.VenueID.HasValue Then
                    Return LKActivityPlanModel.VenueID
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("VenueID", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and the loaded record carries no venue, because VenueID then returns
    ''' an empty Nullable.
    ''' </summary>
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not VenueID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, so a loaded record always yields some Date; the visibility check treats
    ''' Date.MinValue as the unset state.
    ''' </summary>
    Public ReadOnly Property StartDate As Date Implements ILKActivityPlanViewModel.StartDate
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.StartDate
            Else
                ' CDate converts the literal text using the current culture's date rules on each
                ' read.
                Return CDate("01-Jan-2000")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting pattern also used by EndDate_Formatted: a user-defined formatted value wins when
    ''' UserGetFormattedValue reports True, otherwise the date is rendered with a fixed pattern.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FormatOveride As String = ""
            ' As with the labels, FormatOveride starts empty, so a True result that leaves it
            ' unchanged produces an empty string.
            If UserGetFormattedValue("StartDate", FormatOveride) = False Then
                ' The pattern gives a two-digit day, the month's abbreviated name and a two-digit
                ' year, with the month name taken from CurrentUICulture rather than
                ' CurrentCulture, so the UI language decides the month text.
                FormatOveride = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return FormatOveride
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("StartDate", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' When unspecified, the field is hidden only for the default Date value.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, Nothing for a Date is Date.MinValue (midnight, 1 January of
                    ' year 1), so this comparison hides the field only when the model holds that
                    ' default date.
                    If StartDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date: a loaded record without an end date yields Nothing, while design mode or a
    ''' missing model yields the CDate literal wrapped into a Nullable that has a value.
    ''' </summary>
    Public ReadOnly Property EndDate As System.Nullable(Of System.DateTime) Implements ILKActivityPlanViewModel.EndDate
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.EndDate.HasValue Then
                    Return LKActivityPlanModel.EndDate
                Else
                    Return Nothing
                End If
            Else
                ' The Date converts implicitly into the Nullable return type, so EndDate_Visible
                ' shows the field and EndDate_Formatted renders it in this branch.
                Return CDate("01-Jan-2000")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-pattern order as StartDate_Formatted, with an extra guard because the end
    ''' date may be absent.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim FormatOveride As String = ""
            If UserGetFormattedValue("EndDate", FormatOveride) = False Then
                ' An absent end date leaves FormatOveride as the empty string it started as, so
                ' the view shows nothing rather than text for a missing date.
                If EndDate.HasValue Then
                    ' The Nullable is boxed as its underlying DateTime when it has a value, so the
                    ' dd-MMM-yy pattern applies exactly as it does for StartDate.
                    FormatOveride = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return FormatOveride
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("EndDate", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and no end date is set, which for a loaded record happens exactly
    ''' when EndDate returns Nothing.
    ''' </summary>
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not EndDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid read straight from the model; paired below with ActivityDsc, which carries
    ''' the text for the same record.
    ''' </summary>
    Public ReadOnly Property Activity As System.Guid Implements ILKActivityPlanViewModel.Activity
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.Activity
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("Activity", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, like the other non-nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable Guid pattern: Nothing for a loaded record without a group, a fixed Guid
    ''' in design mode or before loading.
    ''' </summary>
    Public ReadOnly Property GroupID As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.GroupID
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.GroupID.HasValue Then
                    Return LKActivityPlanModel.GroupID
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("GroupID", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and GroupID has no value.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not GroupID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read through the same two-level guard as Debtor; only a loaded model with no
    ''' Audition produces Nothing.
    ''' </summary>
    Public ReadOnly Property Audition As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.Audition
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.Audition.HasValue Then
                    Return LKActivityPlanModel.Audition
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("Audition", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and Audition has no value; design mode always has one, so the field
    ''' shows there.
    ''' </summary>
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Audition.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid following the same rules as the other optional references.
    ''' </summary>
    Public ReadOnly Property EventID As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.EventID
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.EventID.HasValue Then
                    Return LKActivityPlanModel.EventID
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("EventID", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and EventID has no value.
    ''' </summary>
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not EventID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid following the same rules as the other optional references.
    ''' </summary>
    Public ReadOnly Property ExamSession As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.ExamSession
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.ExamSession.HasValue Then
                    Return LKActivityPlanModel.ExamSession
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ExamSession", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and ExamSession has no value.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not ExamSession.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag copied from the model; design mode and an unloaded model both report False.
    ''' </summary>
    Public ReadOnly Property LinkedToTerms As Boolean Implements ILKActivityPlanViewModel.LinkedToTerms
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.LinkedToTerms
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("LinkedToTerms", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, so a False flag is still displayed rather than hidden, unlike
    ''' the empty-value rule used for strings and nullable fields.
    ''' </summary>
    Public ReadOnly Property LinkedToTerms_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag copied from the model; design mode and an unloaded model both report False.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays As Boolean Implements ILKActivityPlanViewModel.IgnoreBankHolidays
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.IgnoreBankHolidays
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IgnoreBankHolidays_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("IgnoreBankHolidays", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, regardless of whether the flag is True or False.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so unlike VATCode it has no missing state for the visibility check to
    ''' test.
    ''' </summary>
    Public ReadOnly Property LedgerCode As System.Guid Implements ILKActivityPlanViewModel.LedgerCode
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.LedgerCode
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("LedgerCode", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid following the same rules as the other optional references: Nothing for a
    ''' loaded record without a VAT code.
    ''' </summary>
    Public ReadOnly Property VATCode As System.Nullable(Of System.Guid) Implements ILKActivityPlanViewModel.VATCode
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                If LKActivityPlanModel IsNot Nothing AndAlso LKActivityPlanModel.VATCode.HasValue Then
                    Return LKActivityPlanModel.VATCode
                Else
                    Return Nothing
                End If
            Else
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English default here is the key text itself, so with no translation and no override the
    ''' label reads "VATCode" with no space.
    ''' </summary>
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("VATCode", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Hidden when unspecified and VATCode has no value.
    ''' </summary>
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not VATCode.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text paired with the Activity Guid; empty or Nothing text hides the field when visibility is
    ''' unspecified.
    ''' </summary>
    Public ReadOnly Property ActivityDsc As String Implements ILKActivityPlanViewModel.ActivityDsc
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ActivityDsc
            Else
                Return "(ActivityDsc Value)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Its default text matches Activity_Label, so the Guid field and this text field carry the
    ''' same label unless overridden.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ActivityDsc", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when ActivityDsc is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ActivityDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text read from the model; design mode and an unloaded model return a fixed literal, so the
    ''' field always shows there.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc As String Implements ILKActivityPlanViewModel.ActivityGroupDsc
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ActivityGroupDsc
            Else
                Return "(ActivityGroupDsc Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ActivityGroupDsc", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when ActivityGroupDsc is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ActivityGroupDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text paired with the ServiceType Guid; the model supplies it directly, and this class does
    ''' no lookup of its own.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc As String Implements ILKActivityPlanViewModel.ServiceTypeDsc
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.ServiceTypeDsc
            Else
                Return "(ServiceTypeDsc Value)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares the English default text with ServiceType_Label, so both fields read the same unless
    ''' the language table or a user override sets them apart.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ServiceTypeDsc", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when ServiceTypeDsc is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ServiceTypeDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returned as a Byte; the design-mode and no-model branch returns 1.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKActivityPlanViewModel.ServiceTypeCategory
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                ' Reads the model member's Value directly, whereas DebtorIndividual below uses
                ' GetValueOrDefault to supply a fallback.
                Return LKActivityPlanModel.ServiceTypeCategory.Value
            Else
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, since a Byte has no empty state to test here.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' GetValueOrDefault turns an absent value on the model into False, so a loaded record with no
    ''' entry reads the same as one set to False.
    ''' </summary>
    Public ReadOnly Property DebtorIndividual As Boolean Implements ILKActivityPlanViewModel.DebtorIndividual
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorIndividual.GetValueOrDefault()
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorIndividual", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Always shown when unspecified, so False is displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One of a run of debtor contact strings copied straight from the model; each design-mode
    ''' branch returns its own fixed literal.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName As String Implements ILKActivityPlanViewModel.DebtorFirstName
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorFirstName
            Else
                Return "(FirstName Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorFirstName", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorFirstName is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorFirstName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorLastName As String Implements ILKActivityPlanViewModel.DebtorLastName
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorLastName
            Else
                Return "(LastName Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorLastName", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorLastName is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorLastName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorContactName As String Implements ILKActivityPlanViewModel.DebtorContactName
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorContactName
            Else
                Return "(ContactName Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorContactName", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorContactName is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorContactName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorAddressLine1 As String Implements ILKActivityPlanViewModel.DebtorAddressLine1
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorAddressLine1
            Else
                Return "(AddressLine1 Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLine1_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorAddressLine1", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorAddressLine1 is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorAddressLine1 = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The property name, the interface member, the model member and the label and visibility keys
    ''' all use the spelling DebtorAddressLin2, so any of them must change together to keep lookups
    ''' matching.
    ''' </summary>
    Public ReadOnly Property DebtorAddressLin2 As String Implements ILKActivityPlanViewModel.DebtorAddressLin2
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorAddressLin2
            Else
                Return "(AddressLine2 Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLin2_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorAddressLin2", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorAddressLin2 is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorAddressLin2 = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorTown As String Implements ILKActivityPlanViewModel.DebtorTown
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorTown
            Else
                Return "(Town Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorTown_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorTown", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorTown is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorTown = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorPostCode As String Implements ILKActivityPlanViewModel.DebtorPostCode
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorPostCode
            Else
                Return "(PostCode Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorPostCode_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorPostCode", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorPostCode is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorPostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorPostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorPostCode = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorLandLine1 As String Implements ILKActivityPlanViewModel.DebtorLandLine1
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorLandLine1
            Else
                Return "(LandLine1 Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorLandLine1_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorLandLine1", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorLandLine1 is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorLandLine1 = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorMobile1 As String Implements ILKActivityPlanViewModel.DebtorMobile1
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorMobile1
            Else
                Return "(Mobile1 Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorMobile1_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorMobile1", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorMobile1 is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorMobile1 = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor string copied from the model; a fixed literal otherwise.
    ''' </summary>
    Public ReadOnly Property DebtorEmail As String Implements ILKActivityPlanViewModel.DebtorEmail
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.DebtorEmail
            Else
                Return "(Email Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("DebtorEmail", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when DebtorEmail is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DebtorEmail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text read from the model, independent of VenueID; a loaded record can carry a VenueID while
    ''' this is empty, and the two fields are then shown or hidden separately.
    ''' </summary>
    Public ReadOnly Property VenueName As String Implements ILKActivityPlanViewModel.VenueName
        Get
            If Not Bootstrapper.IsDesignMode AndAlso LKActivityPlanModel IsNot Nothing Then
                Return LKActivityPlanModel.VenueName
            Else
                Return "(ContactName Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property VenueName_Label As String
        Get
            Dim LabelOveride As String = ""
            If UserGetLabelDsc("VenueName", LabelOveride) = False Then
                LabelOveride = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return LabelOveride
        End Get
    End Property

    ''' <summary>
    ''' Unspecified visibility hides the field when VenueName is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If VenueName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Title for this item: whatever GetDisplayName supplies takes precedence, and the activity
    ''' plan description is used only when that is empty.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base class's GetDisplayName is consulted first on every read; its result is not
            ' cached here.
            Dim LabelOveride As String = GetDisplayName()
            ' Because the = test treats Nothing as "", a Nothing result from GetDisplayName also
            ' falls back; before a model is loaded the fallback is ActivityPlanDsc's fixed
            ' literal.
            If LabelOveride = "" Then
                LabelOveride = ActivityPlanDsc
            End If
            Return LabelOveride
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Loads the record at most once: an already-loaded model is kept regardless of the ID passed,
    ''' and a new one is fetched only when none is held. Inside this method ID names the parameter,
    ''' not the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        Dim Proxy As ActivityPlanProxy
        Dim ItemLoadContext As ServerLKModelReplyContext(Of Models.LKActivityPlanModel)
        ' A second call after a successful load skips the server round trip and reports success
        ' straight away.
        If LKActivityPlanModel Is Nothing Then 'Checks if the model has already been loaded
            Proxy = New ActivityPlanProxy()
            ' The proxy is created per call and used only for this lookup; nothing is stored until
            ' its reply has been checked.
            ItemLoadContext = Await Proxy.ActivityPlanLookupItemAsync(ID)
            ' On failure the model stays Nothing, so every value property keeps returning its
            ' fallback literal and a later call will try the lookup again.
            If ItemLoadContext.Success = False Then
                Return ItemLoadContext.ToServerReplyContext
            Else
                ' Assigned through the property rather than the base field, so the setter raises
                ' PropertyChanged for LKActivityPlanModel and bound views learn that a record has
                ' arrived.
                LKActivityPlanModel = ItemLoadContext.Model
            End If
        End If
        ' Reached both when the model was already loaded and after a successful fetch; the caller
        ' receives a fresh ServerReplyContext in either case, and only the failure path returns
        ' the proxy's own reply.
        Return New ServerReplyContext
    End Function
End Class
