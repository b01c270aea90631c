' Wraps a consultation event model so the UI can bind to it. Each model field is exposed as a
' read-only property, together with companion _Label, _Visible and sometimes _Formatted
' properties. The model sits in the base class's LKBaseModel slot and is reached through the typed
' LKConsultationEventModel property. It is either assigned directly or fetched once by
' EnsureItemLoadedAsync through ConsultationEventProxy. Every value getter returns fixed values in
' design mode or when no model is set, and only otherwise reads the model. Labels, visibility and
' formatting first consult the base class's user hooks, keyed by field name, and then fall back to
' a language-string lookup or a per-field default rule.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Every field property below reads through LKConsultationEventModel, so they all share the single
''' model held in the base class. Replacing that model changes what every getter returns on its next
''' read.
''' </summary>
Public Class LKConsultationEventViewModel
    Inherits LKBaseViewModel
    Implements ILKConsultationEventViewModel

    ''' <summary>
    ''' Leaves the model unset. Until LKConsultationEventModel is assigned or EnsureItemLoadedAsync
    ''' succeeds, every field getter returns its fixed fallback value.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel. The getter converts the stored value to
    ''' LKConsultationEventModel, so the base slot must hold this model type or Nothing for the
    ''' getter to succeed.
    ''' </summary>
    Public Property LKConsultationEventModel As LKConsultationEventModel Implements ILKConsultationEventViewModel.LKConsultationEventModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKConsultationEventModel)
            ' The model is written into the shared base slot before the notification below, so
            ' handlers reacting to it already see the new model.
            Me.LKBaseModel = value
            ' Only this property's name is announced. The field properties keep no cached copies
            ' and read through the model on every get, so they return values from the new model
            ' the next time they are read.
            RaisePropertyChanged("LKConsultationEventModel")
        End Set
    End Property

#Region "LKConsultationEventModel Properties"

    ''' <summary>
    ''' Overrides the base ID. Design mode is tested before the missing-model case, so in the
    ''' designer the fixed parsed Guid is returned even when a model is present.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKConsultationEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKConsultationEventModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Label for the event as a whole. A label supplied by UserGetLabelDsc for the key
    ''' "ConsultationEvent" wins; when that call returns False, the language lookup for the same key
    ''' is used, with "Consultation Event" passed as its default text. Every _Label property below
    ''' repeats this two-step pattern with its own key and default.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Label As String
        Get
            Dim strReturn As String = ""
            ' When UserGetLabelDsc returns True, strReturn is returned as that call left it and
            ' the language lookup is skipped.
            If Me.UserGetLabelDsc("ConsultationEvent", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule shared by all _Visible properties. An explicit Hide or Show from
    ''' UserCodeCheckVisibility decides outright, and any value other than the three listed hides
    ''' the field. Only Notspecified falls through to a per-field default, which for the event as a
    ''' whole is visible.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ConsultationEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' No value test applies here, unlike the description and date fields. With no
                    ' user rule, this field is shown even when no model is loaded.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Description text from the model. With no model, or in design mode, the literal
    ''' "(ConsultationEventDsc Value)" is returned, and in that state it also becomes the
    ''' DisplayName fallback.
    ''' </summary>
    Public ReadOnly Property ConsultationEventDsc As String Implements ILKConsultationEventViewModel.ConsultationEventDsc
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ConsultationEventDsc Value)"
            If Me.LKConsultationEventModel Is Nothing Then Return "(ConsultationEventDsc Value)"
            Return Me.LKConsultationEventModel.ConsultationEventDsc
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ConsultationEventDsc", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ConsultationEventDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hides the field when the description is empty. In Visual Basic, = treats a
                    ' Nothing string as equal to "", so a model whose description is Nothing is
                    ' hidden too. With no model, the getter's literal text is non-empty, so the
                    ' field stays visible.
                    If Me.ConsultationEventDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bracketed because Virtual is a Visual Basic keyword. Both fallback cases return False.
    ''' </summary>
    Public ReadOnly Property [Virtual] As Boolean Implements ILKConsultationEventViewModel.Virtual
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.LKConsultationEventModel Is Nothing Then Return False
            Return Me.LKConsultationEventModel.[Virtual]
        End Get
    End Property

    Public ReadOnly Property Virtual_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("Virtual", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property Virtual_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Virtual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Shown under Notspecified whether the flag is True or False, because a
                    ' Boolean has no unset state to hide on.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Start date of the event. Both fallbacks parse "01-Jan-2000" with CDate, which reads the text
    ''' under the current culture. Design mode and a missing model therefore yield that date rather
    ''' than Date.MinValue.
    ''' </summary>
    Public ReadOnly Property FromDate As Date Implements ILKConsultationEventViewModel.FromDate
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing Then Return CDate("01-Jan-2000")
            Return Me.LKConsultationEventModel.FromDate
        End Get
    End Property

    ''' <summary>
    ''' The user formatting hook takes precedence: UserGetFormattedValue is asked first with key
    ''' "FromDate", and the date is formatted here only when that call returns False.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetFormattedValue("FromDate", strReturn) = False Then
                ' Formats with the pattern dd-MMM-yy under the current UI culture. For example,
                ' the fallback date 01-Jan-2000 shows as "01-Jan-00" in an English UI culture,
                ' while other cultures supply their own month abbreviations.
                strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("FromDate", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FromDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Date.MinValue counts as an unset start date. With no model the getter
                    ' returns 01-Jan-2000, which is not MinValue, so the field is shown; only a
                    ' model whose FromDate is MinValue hides it.
                    If FromDate = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' End date, with the same design-mode and missing-model fallbacks as FromDate.
    ''' </summary>
    Public ReadOnly Property ToDate As Date Implements ILKConsultationEventViewModel.ToDate
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing Then Return CDate("01-Jan-2000")
            Return Me.LKConsultationEventModel.ToDate
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetFormattedValue("ToDate", strReturn) = False Then
                ' Same dd-MMM-yy formatting under the current UI culture as FromDate_Formatted,
                ' applied only when no user format is supplied for "ToDate".
                strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ToDate", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Same unset-date test as FromDate_Visible. Start and end are judged
                    ' independently, so one can be shown while the other is hidden.
                    If ToDate = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable academic year reference. Design mode and a missing model give the fixed parsed
    ''' Guid, which has a value. This returns Nothing only when a loaded model's AcademicYear is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid? Implements ILKConsultationEventViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKConsultationEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' "X Is Nothing = False" evaluates as (X Is Nothing) = False, meaning X is not
            ' Nothing. The nullable value is then passed through unchanged.
            If Me.LKConsultationEventModel Is Nothing = False AndAlso Me.LKConsultationEventModel.AcademicYear Is Nothing = False Then Return Me.LKConsultationEventModel.AcademicYear
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("AcademicYear", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model carries no academic year.
                    ' The fixed Guid returned without a model counts as a value, so the field
                    ' shows in that case.
                    If AcademicYear Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Optional start of the contact window. Unlike FromDate it is nullable, and Nothing from the
    ''' model is passed through rather than replaced by a default date.
    ''' </summary>
    Public ReadOnly Property ContactFrom As Date? Implements ILKConsultationEventViewModel.ContactFrom
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing = False AndAlso Me.LKConsultationEventModel.ContactFrom Is Nothing = False Then Return Me.LKConsultationEventModel.ContactFrom
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same user-hook-first order as the other _Formatted properties, with an extra guard because
    ''' this value can be Nothing.
    ''' </summary>
    Public ReadOnly Property ContactFrom_Formatted As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetFormattedValue("ContactFrom", strReturn) = False Then
                ' A Nothing date is not formatted, so the result stays as initialised above. A
                ' present date uses the same dd-MMM-yy pattern as the other dates.
                If ContactFrom Is Nothing = False Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactFrom)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ContactFrom_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ContactFrom", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ContactFrom", "Contact From")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ContactFrom_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ContactFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Absence is read from the nullable Date being Nothing, not from Date.MinValue
                    ' as with FromDate. A loaded model without ContactFrom hides the field, while
                    ' no model gives 01-Jan-2000 and shows it.
                    If ContactFrom Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Optional end of the contact window, with the same fallbacks and the same pass-through of
    ''' Nothing as ContactFrom.
    ''' </summary>
    Public ReadOnly Property ContactTo As Date? Implements ILKConsultationEventViewModel.ContactTo
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing Then Return CDate("01-Jan-2000")
            If Me.LKConsultationEventModel Is Nothing = False AndAlso Me.LKConsultationEventModel.ContactTo Is Nothing = False Then Return Me.LKConsultationEventModel.ContactTo
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ContactTo_Formatted As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetFormattedValue("ContactTo", strReturn) = False Then
                ' Formats only when a value is present, so a loaded model without ContactTo yields
                ' no formatted default date.
                If ContactTo Is Nothing = False Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactTo)
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ContactTo_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ContactTo", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ContactTo", "Contact To")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ContactTo_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ContactTo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Judged on its own value, independently of ContactFrom. By default, a window
                    ' with a start but no end shows only the start field.
                    If ContactTo Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Whole-number slot length from the model. The fallback is 1, not 0, so with no model loaded
    ''' the field is visible under the default rule.
    ''' </summary>
    Public ReadOnly Property TimeSlotDuration As Integer Implements ILKConsultationEventViewModel.TimeSlotDuration
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.LKConsultationEventModel Is Nothing Then Return 1
            Return Me.LKConsultationEventModel.TimeSlotDuration
        End Get
    End Property

    Public ReadOnly Property TimeSlotDuration_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("TimeSlotDuration", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("TimeSlotDuration", "Time Slot Duration")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property TimeSlotDuration_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TimeSlotDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Zero counts as unset. A loaded model with TimeSlotDuration 0 hides the field
                    ' unless a user rule says Show.
                    If TimeSlotDuration = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gap length from the model, with the same fallback of 1 as TimeSlotDuration.
    ''' </summary>
    Public ReadOnly Property GapDuration As Integer Implements ILKConsultationEventViewModel.GapDuration
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.LKConsultationEventModel Is Nothing Then Return 1
            Return Me.LKConsultationEventModel.GapDuration
        End Get
    End Property

    Public ReadOnly Property GapDuration_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("GapDuration", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("GapDuration", "Gap Duration")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property GapDuration_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("GapDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Same zero-means-unset test as TimeSlotDuration_Visible, applied to the gap
                    ' on its own.
                    If GapDuration = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Open flag from the model. Both fallbacks report False.
    ''' </summary>
    Public ReadOnly Property ConsultationOpen As Boolean Implements ILKConsultationEventViewModel.ConsultationOpen
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.LKConsultationEventModel Is Nothing Then Return False
            Return Me.LKConsultationEventModel.ConsultationOpen
        End Get
    End Property

    Public ReadOnly Property ConsultationOpen_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ConsultationOpen", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ConsultationOpen", "Consultation Open")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ConsultationOpen_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ConsultationOpen")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Boolean field with no unset value to hide on, so it is shown by default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte code selecting a filter category. The fallback 1 makes FilterType_Formatted show
    ''' "Contact" when no model is loaded.
    ''' </summary>
    Public ReadOnly Property FilterType As Byte Implements ILKConsultationEventViewModel.FilterType
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.LKConsultationEventModel Is Nothing Then Return 1
            Return Me.LKConsultationEventModel.FilterType
        End Get
    End Property

    ''' <summary>
    ''' Text form of FilterType. A user format for key "FilterType" replaces the built-in names
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property FilterType_Formatted As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetFormattedValue("FilterType", strReturn) = False Then
                ' Maps codes 1 to 8 to fixed English names, which do not pass through the language
                ' lookup used for labels. For example, FilterType 4 gives "Group Membership",
                ' while an unmapped byte such as 0 or 12 falls to Case Else.
                Select Case FilterType

                    Case 1
                        strReturn = "Contact"
                    Case 2
                        strReturn = "Pupil"
                    Case 3
                        strReturn = "Tuition"
                    Case 4
                        strReturn = "Group Membership"
                    Case 5
                        strReturn = "Auditions"
                    Case 6
                        strReturn = "Exams"
                    Case 7
                        strReturn = "Events"
                    Case 8
                        strReturn = "Study"
                    Case Else
                        strReturn = ""
                End Select
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property FilterType_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("FilterType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("FilterType", "Filter Type")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property FilterType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Shown by default even when the code is unmapped and FilterType_Formatted has
                    ' no name for it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Contact choice, keyed "FilterType_Contact". Like the other option
    ''' properties below, it ignores the current FilterType value, so each option is shown unless a
    ''' user rule hides it.
    ''' </summary>
    Public ReadOnly Property FilterType_Contact_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Contact")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil choice, keyed "FilterType_Pupil", with the same default as the Contact choice.
    ''' </summary>
    Public ReadOnly Property FilterType_Pupil_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Pupil")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tuition choice, keyed "FilterType_Tuition", matching the name code 3 formats to.
    ''' </summary>
    Public ReadOnly Property FilterType_Tuition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Tuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed "FilterType_Group", not the full "Group Membership" name shown for code 4, so user
    ''' rules must use this shorter key.
    ''' </summary>
    Public ReadOnly Property FilterType_Group_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Group")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keyed "FilterType_Audition" in the singular, while code 5 formats as "Auditions". User rules
    ''' must match this key exactly.
    ''' </summary>
    Public ReadOnly Property FilterType_Audition_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Audition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exams choice, keyed "FilterType_Exams", matching the plural used for code 6.
    ''' </summary>
    Public ReadOnly Property FilterType_Exams_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Exams")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Events choice for code 7, keyed "FilterType_Events".
    ''' </summary>
    Public ReadOnly Property FilterType_Events_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Events")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Study choice for code 8, keyed "FilterType_Study". Together these eight properties cover
    ''' each code that FilterType_Formatted maps.
    ''' </summary>
    Public ReadOnly Property FilterType_Study_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("FilterType_Study")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Flag from the model. Both fallbacks report False, and the default visibility shows it
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property AutomaticTermination As Boolean Implements ILKConsultationEventViewModel.AutomaticTermination
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.LKConsultationEventModel Is Nothing Then Return False
            Return Me.LKConsultationEventModel.AutomaticTermination
        End Get
    End Property

    Public ReadOnly Property AutomaticTermination_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("AutomaticTermination", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("AutomaticTermination", "Automatic Termination")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property AutomaticTermination_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("AutomaticTermination")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte setting from the model with fallback 1. Unlike FilterType, this class gives it no
    ''' formatted text.
    ''' </summary>
    Public ReadOnly Property NotificationFrequency As Byte Implements ILKConsultationEventViewModel.NotificationFrequency
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.LKConsultationEventModel Is Nothing Then Return 1
            Return Me.LKConsultationEventModel.NotificationFrequency
        End Get
    End Property

    Public ReadOnly Property NotificationFrequency_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("NotificationFrequency", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("NotificationFrequency", "Notification Frequency")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property NotificationFrequency_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("NotificationFrequency")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Shown by default even when the value is 0, unlike the two duration fields.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Service type text from the model. Design mode and a missing model return the literal
    ''' "(ServiceType Value)".
    ''' </summary>
    Public ReadOnly Property ServiceType As String Implements ILKConsultationEventViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceType Value)"
            If Me.LKConsultationEventModel Is Nothing Then Return "(ServiceType Value)"
            Return Me.LKConsultationEventModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("ServiceType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the description, a Nothing or empty ServiceType hides the field,
                    ' because Visual Basic = treats Nothing as equal to "".
                    If Me.ServiceType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Overrides the base Archive flag with the model's value. The brackets around Archive are
    ''' ordinary identifier escaping and do not change the member accessed.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.LKConsultationEventModel Is Nothing Then Return False
            Return Me.LKConsultationEventModel.[Archive]
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strReturn As String = ""
            If Me.UserGetLabelDsc("Archive", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Shown by default whether or not the event is archived.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prefers the base class's GetDisplayName result and falls back to the description when that
    ''' result is empty or Nothing. If GetDisplayName gives nothing and no model is loaded, the name
    ''' becomes "(ConsultationEventDsc Value)".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim displayValue As String = Me.GetDisplayName
            If displayValue = "" Then displayValue = ConsultationEventDsc
            Return displayValue
        End Get
    End Property

    ''' <summary>
    ''' Loads the model once by ID. If a model is already present, the ID argument is ignored and no
    ''' request is made, even when the present model has a different ID. A failed lookup returns the
    ''' proxy's reply converted to a ServerReplyContext and leaves the model unset, so a later call
    ''' tries again. A successful lookup stores the model and returns a new ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKConsultationEventModel Is Nothing Then
            Dim dtPX As New ConsultationEventProxy
            ' Await resumes on the captured context, so the setter below, and the PropertyChanged
            ' it raises, run only after the lookup completes.
            Dim srvReplyX As ServerLKModelReplyContext(Of LKConsultationEventModel) = Await dtPX.ConsultationEventLookupItemAsync(ID)
            ' Checked before Model is read, so a failed reply never replaces the unset model.
            If srvReplyX.Success = False Then Return srvReplyX.ToServerReplyContext
            ' Assigning through the property stores the model in the base slot and raises
            ' PropertyChanged for LKConsultationEventModel, so every field getter reads from it
            ' from then on.
            Me.LKConsultationEventModel = srvReplyX.Model
        End If
        Return New ServerReplyContext
    End Function

#End Region

End Class
