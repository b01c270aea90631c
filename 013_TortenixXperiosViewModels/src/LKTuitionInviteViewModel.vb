' Presents one tuition invite record to the user interface, wrapping a model held in the base view
' model and exposing each of its fields as a read-only value together with a _Label, a _Visible
' and, for some fields, a _Formatted companion. Each value getter reads the model, but returns a
' fixed sample value in design mode or while no model is loaded, so bound screens always have
' something to show. Labels come from a user override first and the language table second.
' Visibility comes from a user rule first and, when none is set, from whether the field holds
' data. EnsureItemLoadedAsync fetches the model from the server once, and every data-bearing
' getter depends on it having succeeded.
Imports Tortenix.Xperios.Core

''' <summary>
''' The model is not stored here but in the base class's LKBaseModel, so this class and any
''' base-class logic share one instance. Every getter re-reads it on each call rather than caching
''' values, which means replacing the model changes every derived property at once.
''' </summary>
Public Class LKTuitionInviteViewModel
    Inherits LKBaseViewModel
    Implements ILKTuitionInviteViewModel

    Public Sub New()
        ' Thiis constructor will call the Base class as well
    End Sub


#Region "  Properties and Parameters "

    ''' <summary>
    ''' Typed view of the base model. Setting it is the only place in this class that stores a
    ''' model; EnsureItemLoadedAsync goes through this setter, so loading also raises the change
    ''' notification.
    ''' </summary>
    Public Property LKTuitionInviteModel As Models.LKTuitionInviteModel Implements ILKTuitionInviteViewModel.LKTuitionInviteModel
        Get
            ' DirectCast throws InvalidCastException if the base holds a model of any other type,
            ' so only an LKTuitionInviteModel (or Nothing) may be assigned to LKBaseModel for this
            ' view model.
            Return DirectCast(MyBase.LKBaseModel, Models.LKTuitionInviteModel)
        End Get
        Set(value As Models.LKTuitionInviteModel)
            MyBase.LKBaseModel = value
            ' Only this one property name is announced; bindings that read fields through the
            ' other getters rely on whatever refresh the base class or the view performs.
            RaisePropertyChanged("LKTuitionInviteModel")
        End Set
    End Property

    ' This is to access the Parent ID

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or an unloaded model yields a fixed placeholder Guid parsed from a
            ' literal instead of throwing on a null model.
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTuitionInviteModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invite as a whole. The same two-step lookup is used by every _Label property
    ''' below: a user-specific label keyed by the field name, then the language table.
    ''' </summary>
    Public ReadOnly Property TuitionInvite_Label As String
        Get
            Dim myLabel As String = ""
            ' When UserGetLabelDsc reports no override, the text comes from XperiosLanguage using
            ' the same key, with the English wording passed as the second argument. Keeping key
            ' and property name identical is what ties overrides to fields.
            If Not UserGetLabelDsc("TuitionInvite", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionInvite", "Tuition Invite")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible property follows this shape: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, and only Notspecified falls through to a rule about
    ''' the field's own data.
    ''' </summary>
    Public ReadOnly Property TuitionInvite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionInvite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The invite caption has no data of its own, so with no rule configured it is
                ' always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three handled ones hides the element, so a new
                ' visibility state added later defaults to hidden until listed here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable lookup key. In design mode or without a model the placeholder Guid is returned
    ''' wrapped, so HasValue is True there; with a model loaded it is empty exactly when the model's
    ''' PupilID is empty.
    ''' </summary>
    Public ReadOnly Property PupilID As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.PupilID
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.PupilID.HasValue Then
                    Return LKTuitionInviteModel.PupilID
                End If
                ' Returning Nothing from a Nullable(Of Guid) getter gives an instance with
                ' HasValue False, which is what PupilID_Visible tests.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("PupilID", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, the pupil key is shown only when it holds a value. In design mode the
    ''' placeholder makes it visible.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty PupilID hides the element; reading PupilID here re-runs its getter
                    ' and therefore the design-mode check.
                    If Not PupilID.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text fields return a bracketed sample naming the field in design mode or with no model, so a
    ''' designer sees which binding lands where.
    ''' </summary>
    Public ReadOnly Property PupilFirstName As String Implements ILKTuitionInviteViewModel.PupilFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(PupilFirstName Value)"
            Else
                Return LKTuitionInviteModel.PupilFirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language table under key PupilFirstName with Pupil First Name as the
    ''' English text.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("PupilFirstName", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Hidden by default when the pupil's first name has no text.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to an empty string, so a null
                    ' first name from the model hides the element just as an empty one does.
                    If PupilFirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as PupilID: placeholder Guid with a value in design mode, otherwise
    ''' the model's Debtor or an empty Nullable.
    ''' </summary>
    Public ReadOnly Property Debtor As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.Debtor.HasValue Then
                    Return LKTuitionInviteModel.Debtor
                End If
                ' Reached when a model is loaded but has no debtor key; Debtor_Visible then hides
                ' the element unless a rule says Show.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("Debtor", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Debtor key visibility: a configured rule decides, else it is shown only while Debtor has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty key hides the element under Notspecified.
                    If Not Debtor.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passes the model's DebtorTitle through unchanged; it may be Nothing, which the visibility
    ''' check below handles.
    ''' </summary>
    Public ReadOnly Property DebtorTitle As String Implements ILKTuitionInviteViewModel.DebtorTitle
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(DebtorTitle Value)"
            Else
                Return LKTuitionInviteModel.DebtorTitle
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("DebtorTitle", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' With no rule, the title is visible only when it has text.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both Nothing and an empty title hide it, by VB's string comparison rules.
                    If DebtorTitle = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sample text in design mode or with no model; otherwise the model's DebtorFirstName as
    ''' stored.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName As String Implements ILKTuitionInviteViewModel.DebtorFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(DebtorFirstName Value)"
            Else
                Return LKTuitionInviteModel.DebtorFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("DebtorFirstName", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible by default only when a debtor first name is present.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty name hides the element under Notspecified.
                    If DebtorFirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as the other debtor name fields.
    ''' </summary>
    Public ReadOnly Property DebtorLastName As String Implements ILKTuitionInviteViewModel.DebtorLastName
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(DebtorLastName Value)"
            Else
                Return LKTuitionInviteModel.DebtorLastName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("DebtorLastName", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Debtor last name is shown by default only when non-empty.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and an empty string both compare equal to "" here.
                    If DebtorLastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the model's email text directly; no formatting or validation happens in this getter.
    ''' </summary>
    Public ReadOnly Property DebtorEmail As String Implements ILKTuitionInviteViewModel.DebtorEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(DebtorEmail Value)"
            Else
                Return LKTuitionInviteModel.DebtorEmail
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("DebtorEmail", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Email visibility follows the text rule: configured rule first, then shown only when
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default when the email is null or empty.
                    If DebtorEmail = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable keys, ActivityPlanYear is a plain Guid, so it always carries a value and
    ''' its visibility does not depend on data.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear As Guid Implements ILKTuitionInviteViewModel.ActivityPlanYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The model's value is returned as is; there is no empty-check because a
                ' non-nullable Guid cannot be missing.
                Return LKTuitionInviteModel.ActivityPlanYear
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever no rule hides it, since the plain Guid value is never tested.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No data check here, matching the non-nullable type of ActivityPlanYear.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable subject key; with a model loaded it is empty exactly when the model's Subject is.
    ''' </summary>
    Public ReadOnly Property Subject As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.Subject.HasValue Then
                    Return LKTuitionInviteModel.Subject
                End If
                ' An empty Nullable signals no subject, which hides Subject under Notspecified.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("Subject", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Subject visibility: rule first, otherwise shown only when Subject has a value.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reading Subject again re-evaluates design mode and model presence.
                    If Not Subject.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Plain Guid like ActivityPlanYear: in design mode or without a model the placeholder,
    ''' otherwise the model's value.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate As Guid Implements ILKTuitionInviteViewModel.TuitionActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTuitionInviteModel.TuitionActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionActivityRate_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionActivityRate", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionActivityRate", "Tuition Activity Rate")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless a user rule hides it, because a plain Guid has no empty state tested
    ''' here.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No data condition, consistent with the non-nullable rate key.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable remission key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property TuitionRemission As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.TuitionRemission
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.TuitionRemission.HasValue Then
                    Return LKTuitionInviteModel.TuitionRemission
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionRemission_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionRemission", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionRemission", "Tuition Remission")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Remission is shown by default only when a remission key is set.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a key the element is hidden unless a rule forces Show.
                    If Not TuitionRemission.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable subsidy key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.TuitionSubsidy
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.TuitionSubsidy.HasValue Then
                    Return LKTuitionInviteModel.TuitionSubsidy
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionSubsidy_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionSubsidy", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionSubsidy", "Tuition Subsidy")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Subsidy visibility: configured rule, else shown only when TuitionSubsidy has a value.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty key hides the element under Notspecified.
                    If Not TuitionSubsidy.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Descriptive text accompanying the numeric TuitionDiscount; passed through from the model.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc As String Implements ILKTuitionInviteViewModel.TuitionDiscountDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(TuitionDiscountDsc Value)"
            Else
                Return LKTuitionInviteModel.TuitionDiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English fallback text is the same as TuitionDiscount_Label's, but the keys differ, so
    ''' label overrides or translations can tell the two apart.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionDiscountDsc", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionDiscountDsc", "Tuition Discount")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' The description is shown by default only when it has text.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionDiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty description hides it.
                    If TuitionDiscountDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model give 1, a non-zero sample, so TuitionDiscount_Visible shows
    ''' the field in the designer.
    ''' </summary>
    Public ReadOnly Property TuitionDiscount As Decimal Implements ILKTuitionInviteViewModel.TuitionDiscount
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return 1
            Else
                Return LKTuitionInviteModel.TuitionDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins; otherwise the amount is formatted as currency.
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("TuitionDiscount", myValue) Then
                ' The "c" specifier with no provider uses the thread's current culture, not the UI
                ' culture used by the date fields; for example 12.5 under an en-US culture becomes
                ' "$12.50". In design mode the sample 1 becomes "$1.00" under that culture.
                myValue = String.Format("{0:c}", TuitionDiscount)
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property TuitionDiscount_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionDiscount", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionDiscount", "Tuition Discount")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' With no rule configured, the discount is hidden when it is exactly zero, so a zero discount
    ''' never shows an empty currency amount by default.
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only exact zero hides it; any negative or positive amount is shown.
                    If TuitionDiscount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag; design mode and a missing model report False rather than a sample True.
    ''' </summary>
    Public ReadOnly Property HireAvailable As Boolean Implements ILKTuitionInviteViewModel.HireAvailable
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return False
            Else
                Return LKTuitionInviteModel.HireAvailable
            End If
        End Get
    End Property

    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireAvailable", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless a rule hides it, whether the flag is True or False, because a False flag
    ''' is still meaningful data.
    ''' </summary>
    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No data test for a Boolean field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable hire resource group key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property ResourceGroup As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.ResourceGroup
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.ResourceGroup.HasValue Then
                    Return LKTuitionInviteModel.ResourceGroup
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Resource group is shown by default only when a key is set.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty key hides the element under Notspecified.
                    If Not ResourceGroup.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable hire rate key, in contrast to the plain Guid TuitionActivityRate.
    ''' </summary>
    Public ReadOnly Property HireActivityRate As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.HireActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.HireActivityRate.HasValue Then
                    Return LKTuitionInviteModel.HireActivityRate
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property HireActivityRate_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireActivityRate", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireActivityRate", "Hire Activity Rate")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Because this rate is nullable, it gets the HasValue test that TuitionActivityRate_Visible
    ''' does not have.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty hire rate key hides the element by default.
                    If Not HireActivityRate.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable hire remission key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property HireRemission As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.HireRemission
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.HireRemission.HasValue Then
                    Return LKTuitionInviteModel.HireRemission
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property HireRemission_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireRemission", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Hire remission visibility: rule first, else only when a key is set.
    ''' </summary>
    Public ReadOnly Property HireRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not HireRemission.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable hire subsidy key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property HireSubsidy As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.HireSubsidy
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.HireSubsidy.HasValue Then
                    Return LKTuitionInviteModel.HireSubsidy
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property HireSubsidy_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireSubsidy", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireSubsidy", "Hire Subsidy")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Hire subsidy is shown by default only when a key is set.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not HireSubsidy.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text accompanying HireDiscount, passed through from the model.
    ''' </summary>
    Public ReadOnly Property HireDiscountDsc As String Implements ILKTuitionInviteViewModel.HireDiscountDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(HireDiscountDsc Value)"
            Else
                Return LKTuitionInviteModel.HireDiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares its English fallback with HireDiscount_Label; the distinct key keeps them separately
    ''' overridable.
    ''' </summary>
    Public ReadOnly Property HireDiscountDsc_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireDiscountDsc", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireDiscountDsc", "Hire Discount")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown by default only when the description has text.
    ''' </summary>
    Public ReadOnly Property HireDiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireDiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If HireDiscountDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model give the non-zero sample 1, mirroring TuitionDiscount.
    ''' </summary>
    Public ReadOnly Property HireDiscount As Decimal Implements ILKTuitionInviteViewModel.HireDiscount
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return 1
            Else
                Return LKTuitionInviteModel.HireDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' User-formatted value first, else current-culture currency, the same scheme as
    ''' TuitionDiscount_Formatted.
    ''' </summary>
    Public ReadOnly Property HireDiscount_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("HireDiscount", myValue) Then
                ' For example a hire discount of 3 under an en-US culture renders as "$3.00".
                myValue = String.Format("{0:c}", HireDiscount)
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property HireDiscount_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("HireDiscount", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("HireDiscount", "Hire Discount")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' A zero hire discount is hidden by default; any other amount is shown.
    ''' </summary>
    Public ReadOnly Property HireDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If HireDiscount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter status code. The design-time sample "A" makes Status_Formatted show Accepted
    ''' in the designer.
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKTuitionInviteViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "A"
            Else
                Return LKTuitionInviteModel.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the code into words unless a user-formatted value exists. The English words are fixed
    ''' here and do not go through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("Status", myValue) Then
                ' The match is exact and case-sensitive under VB's default binary comparison, so
                ' "a" falls to Case Else.
                Select Case Status
                    Case "A"
                        myValue = "Accepted"
                    Case "I"
                        myValue = "Invited"
                    Case "R"
                        myValue = "Rejected"
                    ' Any unrecognised code, including Nothing or an empty string, formats as an
                    ' empty string rather than echoing the raw code.
                    Case Else
                        myValue = ""
                End Select
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("Status", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Status is shown by default only when there is a code.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty code hides the status element under Notspecified.
                    If Status = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for an Accepted option, keyed Status_Accepted. It has no data condition, so it is
    ''' shown unless a user rule hides it, independent of the current Status.
    ''' </summary>
    Public ReadOnly Property Status_Accepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Accepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as the Accepted option but keyed Status_Invited, letting a rule hide the Invited choice
    ''' alone.
    ''' </summary>
    Public ReadOnly Property Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as the other option switches, keyed Status_Rejected.
    ''' </summary>
    Public ReadOnly Property Status_Rejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date; design mode and a missing model return a fixed sample date parsed from a
    ''' string literal.
    ''' </summary>
    Public ReadOnly Property InviteDate As Date Implements ILKTuitionInviteViewModel.InviteDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKTuitionInviteModel.InviteDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted with the thread's current UI culture as a two-digit day, that culture's
    ''' abbreviated month name and a two-digit year, joined by hyphens, unless a user-formatted
    ''' value exists.
    ''' </summary>
    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("InviteDate", myValue) Then
                ' An explicit provider is passed, so month names follow CurrentUICulture even
                ' though the currency fields use CurrentCulture.
                myValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property InviteDate_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("InviteDate", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' InviteDate cannot be empty as a type, so emptiness is tested against the default Date value
    ''' instead of HasValue.
    ''' </summary>
    Public ReadOnly Property InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Date with Nothing compares it with the default Date
                    ' (DateTime.MinValue), so an unset invite date hides the element under
                    ' Notspecified.
                    If InviteDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date: the sample date (with a value) in design mode or without a model, otherwise
    ''' the model's NotificationDate or an empty Nullable.
    ''' </summary>
    Public ReadOnly Property NotificationDate As Nullable(Of Date) Implements ILKTuitionInviteViewModel.NotificationDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.NotificationDate.HasValue Then
                    Return LKTuitionInviteModel.NotificationDate
                End If
                ' Returning Nothing gives an empty Nullable(Of Date), which both the formatter and
                ' the visibility check test for.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces an empty string when there is no notification date, instead of formatting a missing
    ''' value.
    ''' </summary>
    Public ReadOnly Property NotificationDate_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("NotificationDate", myValue) Then
                ' The guard ensures only a Nullable with a value reaches String.Format; that value
                ' is boxed as the underlying Date, so the date pattern applies.
                If NotificationDate.HasValue Then
                    myValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationDate)
                End If
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property NotificationDate_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("NotificationDate", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("NotificationDate", "Notification Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Notification date is visible by default only when it has a value.
    ''' </summary>
    Public ReadOnly Property NotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty Nullable hides the element unless a rule says Show.
                    If Not NotificationDate.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date following the NotificationDate pattern.
    ''' </summary>
    Public ReadOnly Property ProcessedDate As Nullable(Of Date) Implements ILKTuitionInviteViewModel.ProcessedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.ProcessedDate.HasValue Then
                    Return LKTuitionInviteModel.ProcessedDate
                End If
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same scheme as NotificationDate_Formatted: user format first, then the UI-culture
    ''' day-month-year pattern, and an empty string when no date is set.
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Formatted As String
        Get
            Dim myValue As String = ""
            If Not UserGetFormattedValue("ProcessedDate", myValue) Then
                ' Skips formatting entirely for an empty ProcessedDate, leaving myValue as the
                ' empty string.
                If ProcessedDate.HasValue Then
                    myValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
                End If
            End If
            Return myValue
        End Get
    End Property

    Public ReadOnly Property ProcessedDate_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("ProcessedDate", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Processed date is shown by default only when it has a value.
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProcessedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty Nullable hides the element under Notspecified.
                    If Not ProcessedDate.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable applicant key following the PupilID pattern.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant As Nullable(Of Guid) Implements ILKTuitionInviteViewModel.TuitionApplicant
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTuitionInviteModel IsNot Nothing AndAlso LKTuitionInviteModel.TuitionApplicant.HasValue Then
                    Return LKTuitionInviteModel.TuitionApplicant
                End If
                ' No applicant key on a loaded model yields an empty Nullable.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Applicant visibility: configured rule, otherwise shown only when a key is set.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not TuitionApplicant.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text passed through from the model; no splitting or parsing of the tags happens here.
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKTuitionInviteViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKTuitionInviteModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return LKTuitionInviteModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim myLabel As String = ""
            If Not UserGetLabelDsc("Tags", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Tags are shown by default only when the text is non-empty.
    ''' </summary>
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Null or empty tags hide the element, per VB string equality with "".
                    If Tags = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region ' Properties and Parameters

#Region "  Methods "

    ''' <summary>
    ''' Supplies the base class's display name by delegating to GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the invite with the given ID into this view model if none is loaded yet. On success
    ''' the model is set and change is notified; on failure the server's reply is handed back and
    ''' the model stays Nothing.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        ' Once a model is held, any later call returns at once with a new ServerReplyContext and
        ' no server call, whatever ID is passed; the ID argument is only used for the first
        ' successful load.
        If LKTuitionInviteModel IsNot Nothing Then Return New ServerReplyContext

        Dim replyContext As ServerLKModelReplyContext(Of Models.LKTuitionInviteModel)
        ' A fresh TuitionInviteProxy is created per call; the await yields to the caller while the
        ' lookup runs.
        replyContext = Await New DataProxy.TuitionInviteProxy().TuitionInviteLookupItemAsync(ID)
        ' On failure the reply is converted to a plain ServerReplyContext and returned without
        ' touching the model, so a later call will try the lookup again.
        If Not replyContext.Success Then
            Return replyContext.ToServerReplyContext()
        End If

        ' Assigning through the property stores the model in the base class and raises the
        ' LKTuitionInviteModel change notification.
        LKTuitionInviteModel = replyContext.Model

        ' The success path ends with a newly constructed ServerReplyContext, the same kind of
        ' result the early return gives when a model was already present.
        Return New ServerReplyContext

    End Function

#End Region ' Methods


End Class
