' Wraps one tuition-applicant record, kept in the inherited LKBaseModel slot, as read-only
' properties for data binding. Each field comes as a group: a value getter, a _Label getter that
' tries the inherited UserGetLabelDsc before XperiosLanguage, and a _Visible getter driven by
' UserCodeCheckVisibility. Dates, amounts and the plan-type code also get a _Formatted getter that
' tries UserGetFormattedValue before formatting locally. Value getters return fixed literals when
' Bootstrapper.IsDesignMode is set or no model is attached, and the _Visible and _Formatted
' getters call the value getters, so those literals flow through to them. Any getter reports real
' data only after the model is assigned, either directly or by EnsureItemLoadedAsync.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for a single tuition applicant record. It declares no fields of its own: outside
''' design mode every value getter reads the model held in the inherited LKBaseModel slot. Every
''' label, visibility and formatting getter first consults an inherited hook keyed by the field
''' name, so those hooks can override what this class would produce.
''' </summary>
Public Class LKTuitionApplicantViewModel
        Inherits LKPupilActivityViewModel
    Implements ILKTuitionApplicantViewModel

    ''' <summary>
    ''' Passes straight to the base constructor and attaches no model, so until
    ''' LKTuitionApplicantModel is set or EnsureItemLoadedAsync succeeds, every value getter takes
    ''' its fallback branch and returns its fixed literal.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Typed view of the inherited LKBaseModel. The two share one storage slot, so assigning either
    ''' one changes what all the getters below read.
    ''' </summary>
    Public Property LKTuitionApplicantModel As LKTuitionApplicantModel Implements ILKTuitionApplicantViewModel.LKTuitionApplicantModel
        Get
            ' DirectCast throws InvalidCastException if LKBaseModel holds a model of some other
            ' type. An empty slot casts to Nothing, which is the condition every value getter
            ' below tests before reading fields.
            Return DirectCast(Me.LKBaseModel, LKTuitionApplicantModel)
        End Get
        Set(value As LKTuitionApplicantModel)
            ' Stores the model in the base slot before raising the notification on the next line,
            ' so handlers that react to it already read the new record through the getter.
            Me.LKBaseModel = value
            ' Only this one property name is raised here, not the names of the per-field getters
            ' that read the model.
            RaisePropertyChanged("LKTuitionApplicantModel")
        End Set
    End Property

#Region "LKTuitionApplicant - View Model"

    ''' <summary>
    ''' Overrides the base ID, so callers holding a base-class reference still get the key from this
    ''' applicant model rather than from the base implementation.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits: in design mode the model is never touched, and outside design
            ' mode a missing model returns the parsed literal instead of dereferencing Nothing.
            ' The same two-part test opens every value getter in this class.
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTuitionApplicantModel.ID
            End If
        End Get
    End Property

#Region "Relationship - TuitionApplicant (LKTuitionApplicant)"
    ''' <summary>
    ''' Caption for the applicant relationship itself. This class has no TuitionApplicant value
    ''' getter, so this key has only a label and a visibility flag.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim sTemp As String = ""

            ' UserGetLabelDsc gets the first say: when it returns True, sTemp is returned as it
            ' stands after the call. On False the text comes from
            ' XperiosLanguage.GetLanguageString, which is given the field key and an English
            ' default. Every _Label getter below uses this order, so an override always beats the
            ' language table.
            If UserGetLabelDsc("TuitionApplicant", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If

            Return sTemp

        End Get
    End Property


    ''' <summary>
    ''' With no explicit setting this caption is shown, because there is no value here whose
    ''' emptiness could hide it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility returns a CheckVisibilityEnum for the key. Hide and Show are
            ' explicit settings, Notspecified leaves the choice to this getter, and any other
            ' value falls to Case Else and hides. All _Visible getters share this layout and
            ' differ only in their Notspecified branch.
            Select Case UserCodeCheckVisibility("TuitionApplicant")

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

#End Region
#Region "Property - VenueContactID"
    ''' <summary>
    ''' Returned as a plain Guid rather than Guid?, so there is no Nothing case for
    ''' VenueContactID_Visible to test, and that getter shows the field by default.
    ''' </summary>
    Public ReadOnly Property VenueContactID As Guid Implements ILKTuitionApplicantViewModel.VenueContactID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTuitionApplicantModel.VenueContactID
            End If
        End Get
    End Property


    Public ReadOnly Property VenueContactID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("VenueContactID", sTemp) = False Then
                ' The label key matches the property name, so an override registered under
                ' VenueContactID changes this caption without touching the language table.
                sTemp = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If

            Return sTemp

        End Get
    End Property


    ''' <summary>
    ''' Shown by default regardless of the ID held, because the Notspecified branch returns True
    ''' without reading VenueContactID.
    ''' </summary>
    Public ReadOnly Property VenueContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID")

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

#End Region
#Region "Property - ActivityPlan"
    ''' <summary>
    ''' Nullable key. Outside design mode it is the model's ActivityPlan when that has a value and
    ''' Nothing otherwise, which is the distinction ActivityPlan_Visible relies on.
    ''' </summary>
    Public ReadOnly Property ActivityPlan As Guid? Implements ILKTuitionApplicantViewModel.ActivityPlan
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                ' In design mode this Guid has a value, so ActivityPlan_Visible shows the field in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reached only with a model attached. A model ActivityPlan without a value skips
                ' the Return below and drops to Return Nothing.
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.ActivityPlan.HasValue Then
                        Return LKTuitionApplicantModel.ActivityPlan
                    End If
                End If

                ' Nothing converts to a Guid? whose HasValue is False, and the Is Nothing test in
                ' ActivityPlan_Visible detects exactly that.
                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityPlan_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityPlan", sTemp) = False Then
                ' The default caption 'Activity Plan' is also the default for
                ' ActivityPlanDsc_Label. The keys differ, so an override can rename one without
                ' the other.
                sTemp = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ActivityPlan_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' With no explicit setting the field shows only if a plan is linked. For
                    ' example, a record whose ActivityPlan is unset makes ActivityPlan return
                    ' Nothing, and this returns False.
                    If ActivityPlan Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - Notes"
    ''' <summary>
    ''' Returns the model's Notes unchanged, Nothing included. The design-mode literal is non-empty,
    ''' so Notes_Visible shows the field in the designer.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKTuitionApplicantViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(Notes Value)"
            Else
                Return Me.LKTuitionApplicantModel.Notes
            End If
        End Get
    End Property


    Public ReadOnly Property Notes_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Notes", sTemp) = False Then
                ' The key and the default text are the same word here, so the language table is
                ' looked up under 'Notes' and falls back to that same text.
                sTemp = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In VB, = treats Nothing and an empty string as equal, so both a missing note
                    ' and a blank note hide the field when no setting exists. A note of a single
                    ' space is not equal to "" and still shows.
                    If Notes = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - HireRequired"
    ''' <summary>
    ''' Plain Boolean flag copied from the model.
    ''' </summary>
    Public ReadOnly Property HireRequired As Boolean Implements ILKTuitionApplicantViewModel.HireRequired
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                ' Return Nothing from a Boolean getter yields False, so design mode and a missing
                ' model both report that no hire is required.
                Return Nothing
            Else
                Return Me.LKTuitionApplicantModel.HireRequired
            End If
        End Get
    End Property


    Public ReadOnly Property HireRequired_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("HireRequired", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property HireRequired_Visible() As Boolean
        Get
            ' Shown by default whether HireRequired is True or False. A False flag is not treated
            ' as an empty value, unlike the zero tests used for numeric fields.
            Select Case UserCodeCheckVisibility("HireRequired")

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

#End Region
#Region "Property - HireID"
    ''' <summary>
    ''' Nullable key for a linked hire; same shape as ActivityPlan. It is Nothing when the model
    ''' holds no value.
    ''' </summary>
    Public ReadOnly Property HireID As Guid? Implements ILKTuitionApplicantViewModel.HireID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.HireID.HasValue Then
                        Return LKTuitionApplicantModel.HireID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property HireID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("HireID", sTemp) = False Then
                ' Fallback caption 'Hire ID' keeps the separate word that the key runs together.
                sTemp = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Example: a model whose HireID is unset makes HireID return Nothing, so the
                    ' field hides. In design mode the parsed Guid has a value, so the field shows
                    ' there.
                    If HireID Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Property - CurrentLevel"
    ''' <summary>
    ''' Free-text level copied from the model. Nothing is passed through, and CurrentLevel_Visible
    ''' treats it as empty.
    ''' </summary>
    Public ReadOnly Property CurrentLevel As String Implements ILKTuitionApplicantViewModel.CurrentLevel
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(CurrentLevel Value)"
            Else
                Return Me.LKTuitionApplicantModel.CurrentLevel
            End If
        End Get
    End Property


    Public ReadOnly Property CurrentLevel_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("CurrentLevel", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If

            Return sTemp

        End Get
    End Property

    Public ReadOnly Property CurrentLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentLevel")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide here under Notspecified. Any other text, including
                    ' whitespace, keeps the field visible.
                    If CurrentLevel = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#End Region

#Region "Property - Activity"

    ''' <summary>
    ''' Non-nullable key, like VenueContactID, so Activity_Visible has nothing to test and shows the
    ''' field by default.
    ''' </summary>
    Public ReadOnly Property Activity As Guid Implements ILKTuitionApplicantViewModel.Activity
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTuitionApplicantModel.Activity
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Activity", sTemp) = False Then
                ' Key and default text are identical. ActivityDsc_Label falls back to the same
                ' caption under its own key.
                sTemp = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the field unconditionally, matching the non-nullable
                    ' Activity value above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - TeacherID"
    ''' <summary>
    ''' Nullable teacher key. Together with TeacherFirstName and TeacherLastName it lets a view show
    ''' either the link or the names, each with its own visibility key.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid? Implements ILKTuitionApplicantViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.TeacherID.HasValue Then
                        Return LKTuitionApplicantModel.TeacherID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("TeacherID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no teacher is linked. An explicit Show setting still
                    ' shows the caption with an empty value.
                    If TeacherID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Subject"
    ''' <summary>
    ''' Shadows hides the base member of the same name. Code that holds this object through a
    ''' LKPupilActivityViewModel reference reaches the base Subject, while references of this type
    ''' and ILKTuitionApplicantViewModel callers reach this one.
    ''' </summary>
    Public Shadows ReadOnly Property Subject As Guid? Implements ILKTuitionApplicantViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    ' A model Subject without a value skips this Return and ends at Return Nothing
                    ' below.
                    If LKTuitionApplicantModel.Subject.HasValue Then
                        Return LKTuitionApplicantModel.Subject
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Subject", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This calls the shadowing Subject in this class, not the base one, so the
                    ' test reflects the applicant model.
                    If Subject Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Property - ActivityRate"
    ''' <summary>
    ''' Nullable rate key. The readable text for it is carried separately by ActivityRateDsc.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKTuitionApplicantViewModel.ActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.ActivityRate.HasValue Then
                        Return LKTuitionApplicantModel.ActivityRate
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityRate", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Example: with no explicit setting and an unset rate, ActivityRate is Nothing
                    ' and the field hides. Once a rate is linked, the field shows.
                    If ActivityRate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Remission"
    ''' <summary>
    ''' Nullable key for the remission record. RemissionDsc, RemissionType and RemissionValue are
    ''' separate model fields, each with its own group below.
    ''' </summary>
    Public ReadOnly Property Remission As Guid? Implements ILKTuitionApplicantViewModel.Remission
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Remission.HasValue Then
                        Return LKTuitionApplicantModel.Remission
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Remission", sTemp) = False Then
                ' The default caption 'Remission' is also the default for RemissionDsc_Label. The
                ' keys differ, so their overrides are independent.
                sTemp = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hides under Notspecified only when no remission key is held. The text and
                    ' value fields decide their own visibility separately.
                    If Remission Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Subsidy"
    ''' <summary>
    ''' Nullable subsidy key, parallel to Remission. SubsidyDsc, SubsidyType and SubsidyValue follow
    ''' later in the class.
    ''' </summary>
    Public ReadOnly Property Subsidy As Guid? Implements ILKTuitionApplicantViewModel.Subsidy
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Subsidy.HasValue Then
                        Return LKTuitionApplicantModel.Subsidy
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Subsidy", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Example: a record with a subsidy key but blank SubsidyDsc shows this field
                    ' and hides SubsidyDsc, since each getter tests its own value.
                    If Subsidy Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - DiscountDsc"
    ''' <summary>
    ''' Text describing the discount, separate from the numeric Discount below. The design-mode
    ''' literal is non-empty, so the field is visible in the designer.
    ''' </summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKTuitionApplicantViewModel.DiscountDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(DiscountDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.DiscountDsc
            End If
        End Get
    End Property


    Public ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("DiscountDsc", sTemp) = False Then
                ' Shares the default caption 'Discount' with Discount_Label, but uses its own key,
                ' so an override can tell the two apart.
                sTemp = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing text hides the description when no setting exists, even if
                    ' the numeric Discount is non-zero.
                    If DiscountDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - Discount"
    ''' <summary>
    ''' Decimal amount copied from the model. In design mode it is 1, so both the formatted text and
    ''' the visibility have a non-zero value to work with.
    ''' </summary>
    Public ReadOnly Property Discount As Decimal Implements ILKTuitionApplicantViewModel.Discount
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1D
            Else
                Return Me.LKTuitionApplicantModel.Discount
            End If
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Decimal

            ' UserGetFormattedValue is asked first. When it returns True, sTemp is returned as it
            ' stands after the call and no local formatting runs.
            If UserGetFormattedValue("Discount", sTemp) = False Then
                tValue = Discount
                ' {0:c} formats as currency using the thread's CurrentCulture, because no provider
                ' is passed. For example, 12.5 gives "$12.50" under en-US and "£12.50" under
                ' en-GB.
                sTemp = String.Format("{0:c}", tValue)
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property Discount_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Discount", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero discount hides the field under Notspecified. Any non-zero amount
                    ' shows it, including a negative one such as -5.
                    If Discount = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - Narrative"
    ''' <summary>
    ''' Free-text narrative copied from the model.
    ''' </summary>
    Public ReadOnly Property Narrative As String Implements ILKTuitionApplicantViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(Narrative Value)"
            Else
                Return Me.LKTuitionApplicantModel.Narrative
            End If
        End Get
    End Property


    Public ReadOnly Property Narrative_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Narrative", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the narrative when no setting exists. Any non-blank
                    ' text shows it.
                    If Narrative = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - LeaveRequestNotificationDate"

    ''' <summary>
    ''' Shadows the base member of the same name, so only references typed as this class or as
    ''' ILKTuitionApplicantViewModel reach this getter.
    ''' </summary>
    Public Shadows ReadOnly Property LeaveRequestNotificationDate As Date? Implements ILKTuitionApplicantViewModel.LeaveRequestNotificationDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                ' CDate converts the literal string to a Date. A design-time date therefore always
                ' has a value, and both the formatted text and the visibility flag treat it as
                ' present.
                Return CDate("01-Jan-2000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.LeaveRequestNotificationDate.HasValue Then
                        Return LKTuitionApplicantModel.LeaveRequestNotificationDate
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveRequestNotificationDate_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim td As Date?

            ' A formatting override wins outright. Without one, sTemp stays "" unless a date is
            ' present.
            If UserGetFormattedValue("LeaveRequestNotificationDate", sTemp) = False Then
                td = LeaveRequestNotificationDate
                ' No date leaves sTemp empty, so a missing notification shows as blank text rather
                ' than an exception or a default date.
                If Not (td Is Nothing) Then
                    ' The format gives a two-digit day, an abbreviated month name taken from
                    ' CurrentUICulture, and a two-digit year. The nullable is already known to
                    ' have a value, so String.Format receives the underlying Date.
                    sTemp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", td)
                End If
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property LeaveRequestNotificationDate_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("LeaveRequestNotificationDate", sTemp) = False Then
                ' The default caption is the short word 'Notification' rather than the full key,
                ' so language-table entries should be looked up under the key, not the caption.
                sTemp = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property LeaveRequestNotificationDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no notification date is recorded.
                    If LeaveRequestNotificationDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Tags"

    ''' <summary>
    ''' Tags, Tags_Label and Tags_Visible are all declared Shadows, so the whole group hides the
    ''' base members of the same names for references typed as this class.
    ''' </summary>
    Public Shadows ReadOnly Property Tags As String Implements ILKTuitionApplicantViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(Tags Value)"
            Else
                Return Me.LKTuitionApplicantModel.Tags
            End If
        End Get
    End Property

    ''' <summary>
    ''' This label shadows a base member, but it still follows the same override-then-language-table
    ''' order as the other labels.
    ''' </summary>
    Public Shadows ReadOnly Property Tags_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Tags", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return sTemp

        End Get
    End Property

    Public Shadows ReadOnly Property Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" count as no tags and hide the field when no setting exists.
                    If Tags = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ActivityPlanType"
    ''' <summary>
    ''' Plan-type code copied from the model. ActivityPlanType_Formatted maps it to readable text.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType As String Implements ILKTuitionApplicantViewModel.ActivityPlanType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                ' The design-mode code "C" maps to 'Classroom Lesson' in
                ' ActivityPlanType_Formatted, so the designer shows a real option name.
                Return "C"
            Else
                Return LKTuitionApplicantModel.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim sValueTxt As String

            ' A formatting override replaces the whole mapping below. Without one, the code is
            ' translated locally.
            If UserGetFormattedValue("ActivityPlanType", sTemp) = False Then
                sValueTxt = ActivityPlanType

                ' A Nothing code gives "". It is checked before the Select Case so that it never
                ' reaches the string comparisons.
                If sValueTxt Is Nothing Then
                    sTemp = ""
                Else

                    ' Each of the five single-letter codes maps to fixed English text; these texts
                    ' are not passed through XperiosLanguage. For example, "G" becomes 'Group
                    ' Lesson' and "S" becomes 'Shared Lesson'.
                    Select Case sValueTxt
                        Case "C"
                            sTemp = "Classroom Lesson"
                        Case "G"
                            sTemp = "Group Lesson"
                        Case "I"
                            sTemp = "Individual Lesson"
                        Case "S"
                            sTemp = "Shared Lesson"
                        Case "U"
                            sTemp = "Undefined"
                        ' Any code outside the five listed, including "", gives empty text rather
                        ' than echoing the raw code.
                        Case Else
                            sTemp = ""
                    End Select
                End If
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Shadowed like its siblings in this group. The default caption is 'Activity Plan Type'.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityPlanType", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return sTemp
        End Get
    End Property

    Public Shadows ReadOnly Property ActivityPlanType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This tests the raw code, not its formatted text, so an unknown code such as
                    ' "X" keeps the field visible while ActivityPlanType_Formatted shows "".
                    If ActivityPlanType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#Region "Property - ActivityPlanType_ClassroomLesson_Visible"
    ''' <summary>
    ''' Per-option flag, one for each of the five plan types. The key joins the field name and the
    ''' option name, and under Notspecified each option is shown regardless of the current code.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_ClassroomLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_ClassroomLesson")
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

#End Region
#Region "Property - ActivityPlanType_GroupLesson_Visible"
    ''' <summary>
    ''' Visibility for the "G" option, keyed ActivityPlanType_GroupLesson. It follows the same
    ''' default-show rule as the other option flags.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_GroupLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_GroupLesson")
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

#End Region
#Region "Property - ActivityPlanType_IndividualLesson_Visible"
    ''' <summary>
    ''' Visibility for the "I" option, keyed ActivityPlanType_IndividualLesson. Only an explicit
    ''' Hide, or an unknown enum value, hides it.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_IndividualLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_IndividualLesson")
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
#End Region
#Region "Property - ActivityPlanType_SharedLesson_Visible"
    ''' <summary>
    ''' Visibility for the "S" option, keyed ActivityPlanType_SharedLesson. It does not read
    ''' ActivityPlanType.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_SharedLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_SharedLesson")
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
#End Region
#Region "Property - ActivityPlanType_Undefined_Visible"
    ''' <summary>
    ''' Visibility for the "U" option, keyed ActivityPlanType_Undefined. It is shown by default like
    ''' the other four options.
    ''' </summary>
    Public Shadows ReadOnly Property ActivityPlanType_Undefined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_Undefined")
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
#End Region
#End Region

#Region "Property - TransferedTo"
    ''' <summary>
    ''' Nullable key of the record this applicant was moved to. It pairs with TransferedFrom below,
    ''' and the two are read independently.
    ''' </summary>
    Public ReadOnly Property TransferedTo As Guid? Implements ILKTuitionApplicantViewModel.TransferedTo
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.TransferedTo.HasValue Then
                        Return LKTuitionApplicantModel.TransferedTo
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property TransferedTo_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("TransferedTo", sTemp) = False Then
                ' The key and caption keep the spelling used by the property name, so
                ' language-table entries must use 'TransferedTo' to match.
                sTemp = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property TransferedTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedTo")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default until a transfer target is recorded.
                    If TransferedTo Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - TransferedFrom"
    ''' <summary>
    ''' Nullable key of the record this applicant came from. It is Nothing when the model holds
    ''' none.
    ''' </summary>
    Public ReadOnly Property TransferedFrom As Guid? Implements ILKTuitionApplicantViewModel.TransferedFrom
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.TransferedFrom.HasValue Then
                        Return LKTuitionApplicantModel.TransferedFrom
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("TransferedFrom", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default when no transfer source is recorded, independent of
                    ' TransferedTo.
                    If TransferedFrom Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - AcademicYear"
    ''' <summary>
    ''' Nullable academic-year key copied from the model.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid? Implements ILKTuitionApplicantViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.AcademicYear.HasValue Then
                        Return LKTuitionApplicantModel.AcademicYear
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("AcademicYear", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Example: an applicant with no academic year linked hides this field under
                    ' Notspecified. In design mode the parsed Guid has a value, so the field
                    ' shows.
                    If AcademicYear Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - AcceptedDate"

    ''' <summary>
    ''' Shadows the base member of the same name. Design mode returns the fixed CDate value, so the
    ''' formatted text is never blank there.
    ''' </summary>
    Public Shadows ReadOnly Property AcceptedDate As Date? Implements ILKTuitionApplicantViewModel.AcceptedDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.AcceptedDate.HasValue Then
                        Return LKTuitionApplicantModel.AcceptedDate
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcceptedDate_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim td As Date?

            ' The order is the same as for the other dates: an override first, then local
            ' dd-MMM-yy formatting with the UI culture, and "" when no date is present.
            If UserGetFormattedValue("AcceptedDate", sTemp) = False Then
                td = AcceptedDate
                If Not (td Is Nothing) Then
                    ' CurrentUICulture supplies the month abbreviation, so the same date renders
                    ' with a different month name under a different UI language.
                    sTemp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", td)
                End If
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property AcceptedDate_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("AcceptedDate", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property AcceptedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcceptedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default until an accepted date is recorded.
                    If AcceptedDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - ProgressedTo"
    ''' <summary>
    ''' Nullable key of a later record this applicant progressed to. It pairs with ProgressedFrom
    ''' and ProgressedNotification.
    ''' </summary>
    Public ReadOnly Property ProgressedTo As Guid? Implements ILKTuitionApplicantViewModel.ProgressedTo
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.ProgressedTo.HasValue Then
                        Return LKTuitionApplicantModel.ProgressedTo
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedTo_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ProgressedTo", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If

            Return sTemp

        End Get
    End Property
    Public ReadOnly Property ProgressedTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedTo")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no progression target is recorded.
                    If ProgressedTo Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property - ProgressedFrom"
    ''' <summary>
    ''' Nullable key of the earlier record this applicant progressed from.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom As Guid? Implements ILKTuitionApplicantViewModel.ProgressedFrom
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.ProgressedFrom.HasValue Then
                        Return LKTuitionApplicantModel.ProgressedFrom
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ProgressedFrom", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return sTemp

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default when ProgressedFrom returns Nothing.
                    If ProgressedFrom Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - ProgressedNotification"

    ''' <summary>
    ''' Shadows the base member of the same name. It is a nullable date, handled like AcceptedDate.
    ''' </summary>
    Public Shadows ReadOnly Property ProgressedNotification As Date? Implements ILKTuitionApplicantViewModel.ProgressedNotification
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.ProgressedNotification.HasValue Then
                        Return LKTuitionApplicantModel.ProgressedNotification
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim td As Date?

            ' The override is checked before the date is even read, so an overriding hook can
            ' supply text even when no date exists.
            If UserGetFormattedValue("ProgressedNotification", sTemp) = False Then
                td = ProgressedNotification
                If Not (td Is Nothing) Then
                    sTemp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", td)
                End If
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ProgressedNotification", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedNotification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default until a progression notification date is recorded.
                    If ProgressedNotification Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Term1InvoiceLineID"
    ''' <summary>
    ''' The first of six parallel term invoice-line keys, Term1 to Term6. Each is copied from the
    ''' model separately and hides by default when empty, so a record billed for only some terms
    ''' shows only those lines.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term1InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term1InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term1InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term1InvoiceLineID", sTemp) = False Then
                ' The default caption spells out the term number with spaces, giving 'Term 1
                ' Invoice Line ID'.
                sTemp = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no first-term invoice line is linked.
                    If Term1InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - Term2InvoiceLineID"
    ''' <summary>
    ''' Second term's invoice-line key. It is independent of the other five slots.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term2InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term2InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term2InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term2InvoiceLineID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Example: with Term2InvoiceLineID unset and no setting, this returns False
                    ' even if Term1InvoiceLineID and Term3InvoiceLineID are set.
                    If Term2InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - Term3InvoiceLineID"
    ''' <summary>
    ''' Third term's invoice-line key, copied from the model.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term3InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term3InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term3InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term3InvoiceLineID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no third-term invoice line is linked.
                    If Term3InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - Term4InvoiceLineID"
    ''' <summary>
    ''' Fourth term's invoice-line key.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term4InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term4InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term4InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term4InvoiceLineID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no fourth-term invoice line is linked.
                    If Term4InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - Term5InvoiceLineID"
    ''' <summary>
    ''' Fifth term's invoice-line key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term5InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term5InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term5InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term5InvoiceLineID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no fifth-term invoice line is linked.
                    If Term5InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Property - Term6InvoiceLineID"
    ''' <summary>
    ''' Sixth and last term invoice-line key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID As Guid? Implements ILKTuitionApplicantViewModel.Term6InvoiceLineID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Term6InvoiceLineID.HasValue Then
                        Return LKTuitionApplicantModel.Term6InvoiceLineID
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Term6InvoiceLineID", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no sixth-term invoice line is linked.
                    If Term6InvoiceLineID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - PupilSchoolClass"
    ''' <summary>
    ''' School class text copied from the model.
    ''' </summary>
    Public ReadOnly Property PupilSchoolClass As String Implements ILKTuitionApplicantViewModel.PupilSchoolClass
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(PupilSchoolClass Value)"
            Else
                Return Me.LKTuitionApplicantModel.PupilSchoolClass
            End If
        End Get
    End Property


    Public ReadOnly Property PupilSchoolClass_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("PupilSchoolClass", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property PupilSchoolClass_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolClass")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing class text hides the field under Notspecified.
                    If PupilSchoolClass = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - Gender"
    ''' <summary>
    ''' Nullable key rather than text. A view has to resolve it elsewhere to show a readable value.
    ''' </summary>
    Public ReadOnly Property Gender As Guid? Implements ILKTuitionApplicantViewModel.Gender
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.Gender.HasValue Then
                        Return LKTuitionApplicantModel.Gender
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property Gender_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Gender", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property Gender_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default when no gender key is held.
                    If Gender Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - PupilSchoolYear"
    ''' <summary>
    ''' School year as text copied from the model. It is separate from the integer SchoolYearOffset
    ''' further down.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear As String Implements ILKTuitionApplicantViewModel.PupilSchoolYear
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(PupilSchoolYear Value)"
            Else
                Return Me.LKTuitionApplicantModel.PupilSchoolYear
            End If
        End Get
    End Property


    Public ReadOnly Property PupilSchoolYear_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("PupilSchoolYear", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the school year when no setting exists.
                    If PupilSchoolYear = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - PupilDOB"

    ''' <summary>
    ''' Shadows the base member of the same name. DOB further down is a separate shadowed date with
    ''' its own model field and keys.
    ''' </summary>
    Public Shadows ReadOnly Property PupilDOB As Date? Implements ILKTuitionApplicantViewModel.PupilDOB
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.PupilDOB.HasValue Then
                        Return LKTuitionApplicantModel.PupilDOB
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property PupilDOB_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim td As Date?

            ' The override key is 'PupilDOB', which is distinct from the 'DOB' key that
            ' DOB_Formatted uses.
            If UserGetFormattedValue("PupilDOB", sTemp) = False Then
                td = PupilDOB
                If Not (td Is Nothing) Then
                    ' The same dd-MMM-yy pattern and UI-culture month names as the other date
                    ' fields. This runs only when a date is present.
                    sTemp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", td)
                End If
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property PupilDOB_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("PupilDOB", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property PupilDOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDOB")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no date of birth is recorded for the pupil.
                    If PupilDOB Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - RemissionDsc"
    ''' <summary>
    ''' Text for the remission, separate from the Remission key above.
    ''' </summary>
    Public ReadOnly Property RemissionDsc As String Implements ILKTuitionApplicantViewModel.RemissionDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(RemissionDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.RemissionDsc
            End If
        End Get
    End Property


    Public ReadOnly Property RemissionDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("RemissionDsc", sTemp) = False Then
                ' Shares the default caption 'Remission' with Remission_Label, under a different
                ' key.
                sTemp = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing description hides the field under Notspecified, whatever
                    ' the Remission key holds.
                    If RemissionDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - RemissionType"
    ''' <summary>
    ''' Remission type as free text. The value is passed through unchanged, with no code mapping
    ''' like ActivityPlanType has.
    ''' </summary>
    Public ReadOnly Property RemissionType As String Implements ILKTuitionApplicantViewModel.RemissionType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(RemissionType Value)"
            Else
                Return Me.LKTuitionApplicantModel.RemissionType
            End If
        End Get
    End Property


    Public ReadOnly Property RemissionType_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("RemissionType", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property RemissionType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the type when no setting exists.
                    If RemissionType = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - RemissionValue"
    ''' <summary>
    ''' Reads .Value on the model's RemissionValue, so a model whose RemissionValue holds no value
    ''' raises InvalidOperationException here instead of returning 0.
    ''' </summary>
    Public ReadOnly Property RemissionValue As Single Implements ILKTuitionApplicantViewModel.RemissionValue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                ' The integer literal 1 widens to Single. It is non-zero, so the field is visible
                ' in the designer.
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.RemissionValue.Value
            End If
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Single

            ' An override supplies the text outright. Otherwise the Single is formatted with no
            ' format specifier.
            If UserGetFormattedValue("RemissionValue", sTemp) = False Then
                tValue = RemissionValue
                ' {0} uses CurrentCulture and the general format, so 0.5 gives "0.5" under en-US
                ' and "0,5" under de-DE. No currency or percent sign is added.
                sTemp = String.Format("{0}", tValue)
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property RemissionValue_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("RemissionValue", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property RemissionValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionValue")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero value hides the field under Notspecified, and any non-zero value
                    ' shows it.
                    If RemissionValue = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - SubsidyDsc"
    ''' <summary>
    ''' Subsidy description text, parallel to RemissionDsc.
    ''' </summary>
    Public ReadOnly Property SubsidyDsc As String Implements ILKTuitionApplicantViewModel.SubsidyDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(SubsidyDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.SubsidyDsc
            End If
        End Get
    End Property


    Public ReadOnly Property SubsidyDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("SubsidyDsc", sTemp) = False Then
                ' Shares the default caption 'Subsidy' with Subsidy_Label, under a separate key.
                sTemp = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property SubsidyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing description hides the field when no setting exists.
                    If SubsidyDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Property - SubsidyType"
    ''' <summary>
    ''' Subsidy type as free text, passed through unchanged.
    ''' </summary>
    Public ReadOnly Property SubsidyType As String Implements ILKTuitionApplicantViewModel.SubsidyType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(SubsidyType Value)"
            Else
                Return Me.LKTuitionApplicantModel.SubsidyType
            End If
        End Get
    End Property


    Public ReadOnly Property SubsidyType_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("SubsidyType", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property SubsidyType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyType")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the type under Notspecified.
                    If SubsidyType = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - SubsidyValue"
    ''' <summary>
    ''' Reads .Value on the model's SubsidyValue, so this getter needs the model to hold a subsidy
    ''' value whenever it is read outside design mode.
    ''' </summary>
    Public ReadOnly Property SubsidyValue As Single Implements ILKTuitionApplicantViewModel.SubsidyValue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.SubsidyValue.Value
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Single

            If UserGetFormattedValue("SubsidyValue", sTemp) = False Then
                tValue = SubsidyValue
                ' Same general numeric formatting as RemissionValue_Formatted: current culture, no
                ' specifier. For example, 25 gives "25".
                sTemp = String.Format("{0}", tValue)
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property SubsidyValue_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("SubsidyValue", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property SubsidyValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyValue")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Zero hides the field by default. For example, 0.25 shows it.
                    If SubsidyValue = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ActivityPlanDsc"
    ''' <summary>
    ''' Readable plan text, paired with the ActivityPlan key above.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc As String Implements ILKTuitionApplicantViewModel.ActivityPlanDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(ActivityPlanDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.ActivityPlanDsc
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityPlanDsc", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This tests the description, not the key, so a plan key without text still
                    ' hides this field by default.
                    If ActivityPlanDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - VenueContactName"
    ''' <summary>
    ''' Venue contact name text, paired with the VenueContactID key. The design-mode literal is
    ''' worded differently from the property name.
    ''' </summary>
    Public ReadOnly Property VenueContactName As String Implements ILKTuitionApplicantViewModel.VenueContactName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return Me.LKTuitionApplicantModel.VenueContactName
            End If
        End Get
    End Property


    Public ReadOnly Property VenueContactName_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("VenueContactName", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property VenueContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactName")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the name under Notspecified.
                    If VenueContactName = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ServiceTypeCategory"
    ''' <summary>
    ''' Byte category copied from the model. Design mode returns 1.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKTuitionApplicantViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.ServiceTypeCategory
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ServiceTypeCategory", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return sTemp

        End Get
    End Property


    ''' <summary>
    ''' Shown by default regardless of the category value, including 0.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")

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


#Region "Property - DOB "

    ''' <summary>
    ''' Shadows the base member of the same name. It reads the model's DOB, not PupilDOB.
    ''' </summary>
    Public Shadows ReadOnly Property DOB As Date? Implements ILKTuitionApplicantViewModel.DOB
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.DOB.HasValue Then
                        Return LKTuitionApplicantModel.DOB
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property DOB_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim td As Date?

            ' The override key is 'DOB'. Without an override the date is formatted locally, or
            ' left "" when absent.
            If UserGetFormattedValue("DOB", sTemp) = False Then
                td = DOB
                If Not (td Is Nothing) Then
                    ' The date pattern and culture are the same as for PupilDOB_Formatted, so the
                    ' two fields render alike when they hold the same date.
                    sTemp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", td)
                End If
            End If
            Return sTemp
        End Get
    End Property


    Public ReadOnly Property DOB_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("DOB", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default when no DOB is recorded.
                    If DOB Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Property - SchoolYearOffset"
    ''' <summary>
    ''' Integer read through .Value on the model field. Design mode gives 1, so the field shows
    ''' there.
    ''' </summary>
    Public ReadOnly Property SchoolYearOffset As Integer Implements ILKTuitionApplicantViewModel.SchoolYearOffset
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.SchoolYearOffset.Value
            End If
        End Get
    End Property


    Public ReadOnly Property SchoolYearOffset_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("SchoolYearOffset", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property SchoolYearOffset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only exactly 0 hides the field by default. A negative offset such as -1 is
                    ' non-zero and shows.
                    If SchoolYearOffset = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - TeacherFirstName"
    ''' <summary>
    ''' Teacher first name text copied from the model.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName As String Implements ILKTuitionApplicantViewModel.TeacherFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(TeacherFirstName Value)"
            Else
                Return Me.LKTuitionApplicantModel.TeacherFirstName
            End If
        End Get
    End Property


    Public ReadOnly Property TeacherFirstName_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("TeacherFirstName", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property TeacherFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the first name when no setting exists.
                    If TeacherFirstName = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - TeacherLastName"
    ''' <summary>
    ''' Teacher last name text copied from the model.
    ''' </summary>
    Public ReadOnly Property TeacherLastName As String Implements ILKTuitionApplicantViewModel.TeacherLastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(TeacherLastName Value)"
            Else
                Return Me.LKTuitionApplicantModel.TeacherLastName
            End If
        End Get
    End Property


    Public ReadOnly Property TeacherLastName_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("TeacherLastName", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property TeacherLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This is tested separately from TeacherFirstName, so a record with only a
                    ' last name shows only this field.
                    If TeacherLastName = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ActivityRateDsc"
    ''' <summary>
    ''' Readable rate text, paired with the ActivityRate key.
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc As String Implements ILKTuitionApplicantViewModel.ActivityRateDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(ActivityRateDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.ActivityRateDsc
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityRateDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityRateDsc", sTemp) = False Then
                ' The default caption 'Activity Rate' is also ActivityRate_Label's default, under
                ' a different key.
                sTemp = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Blank or Nothing rate text hides the field under Notspecified.
                    If ActivityRateDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - PupilDuration"
    ''' <summary>
    ''' Integer duration read through .Value on the model field.
    ''' </summary>
    Public ReadOnly Property PupilDuration As Integer Implements ILKTuitionApplicantViewModel.PupilDuration
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.PupilDuration.Value
            End If
        End Get
    End Property


    Public ReadOnly Property PupilDuration_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("PupilDuration", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property PupilDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDuration")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero duration hides the field by default. For example, 30 shows it.
                    If PupilDuration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ContactTimeEquiv"
    ''' <summary>
    ''' Single read through .Value on the model field. Design mode gives 1.
    ''' </summary>
    Public ReadOnly Property ContactTimeEquiv As Single Implements ILKTuitionApplicantViewModel.ContactTimeEquiv
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.ContactTimeEquiv.Value
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Single

            If UserGetFormattedValue("ContactTimeEquiv", sTemp) = False Then
                tValue = ContactTimeEquiv
                ' General Single formatting under CurrentCulture. For example, 1.5 gives "1.5" or
                ' "1,5" depending on the decimal separator.
                sTemp = String.Format("{0}", tValue)
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ContactTimeEquiv", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ContactTimeEquiv_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeEquiv")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only exactly 0 hides the value by default.
                    If ContactTimeEquiv = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - BandTimeEquivType"
    ''' <summary>
    ''' Boolean read through .Value on the model field. Design mode and a missing model both report
    ''' False.
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType As Boolean Implements ILKTuitionApplicantViewModel.BandTimeEquivType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return False
            Else
                Return Me.LKTuitionApplicantModel.BandTimeEquivType.Value
            End If
        End Get
    End Property


    Public ReadOnly Property BandTimeEquivType_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("BandTimeEquivType", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return sTemp

        End Get
    End Property


    ''' <summary>
    ''' Shown by default whether the flag is True or False. False is not treated as empty.
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BandTimeEquivType")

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

#End Region

#Region "Property - ContactTimeBand1Pupils"
    ''' <summary>
    ''' Integer pupil count for band 1, read through .Value on the model field.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand1Pupils As Integer Implements ILKTuitionApplicantViewModel.ContactTimeBand1Pupils
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.ContactTimeBand1Pupils.Value
            End If
        End Get
    End Property


    Public ReadOnly Property ContactTimeBand1Pupils_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ContactTimeBand1Pupils", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property ContactTimeBand1Pupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand1Pupils")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero count hides the field by default. Any other count, including a
                    ' negative one, shows it.
                    If ContactTimeBand1Pupils = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - ContactTimeBand1Duration"
    ''' <summary>
    ''' Single duration for band 1, read through .Value on the model field.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand1Duration As Single Implements ILKTuitionApplicantViewModel.ContactTimeBand1Duration
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.ContactTimeBand1Duration.Value
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Single

            If UserGetFormattedValue("ContactTimeBand1Duration", sTemp) = False Then
                tValue = ContactTimeBand1Duration
                ' General Single formatting with CurrentCulture, the same as the other numeric
                ' _Formatted getters. For example, 0.75 gives "0.75" under en-US.
                sTemp = String.Format("{0}", tValue)
            End If

            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ContactTimeBand1Duration", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ContactTimeBand1Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand1Duration")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Zero hides the band-1 duration by default.
                    If ContactTimeBand1Duration = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ContactTimeBand2Duration"
    ''' <summary>
    ''' Single duration for band 2. It has no matching pupil-count getter in this class, unlike band
    ''' 1.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand2Duration As Single Implements ILKTuitionApplicantViewModel.ContactTimeBand2Duration
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTuitionApplicantModel.ContactTimeBand2Duration.Value
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Formatted() As String
        Get
            Dim sTemp As String = ""
            Dim tValue As Single

            If UserGetFormattedValue("ContactTimeBand2Duration", sTemp) = False Then
                tValue = ContactTimeBand2Duration
                ' Same general formatting as the band-1 duration.
                sTemp = String.Format("{0}", tValue)
            End If

            Return sTemp
        End Get
    End Property


    Public ReadOnly Property ContactTimeBand2Duration_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ContactTimeBand2Duration", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ContactTimeBand2Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand2Duration")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Zero hides the band-2 duration by default, independent of band 1.
                    If ContactTimeBand2Duration = 0 Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property - ActivityDsc"
    ''' <summary>
    ''' Readable activity text, paired with the non-nullable Activity key.
    ''' </summary>
    Public ReadOnly Property ActivityDsc As String Implements ILKTuitionApplicantViewModel.ActivityDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return "(ActivityDsc Value)"
            Else
                Return Me.LKTuitionApplicantModel.ActivityDsc
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("ActivityDsc", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If

            Return sTemp

        End Get
    End Property


    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This tests the text, so although Activity_Visible always shows by default,
                    ' this field hides when the text is blank or Nothing.
                    If ActivityDsc = "" Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - Area"
    ''' <summary>
    ''' Nullable area key. It is checked through Me here, which reads the same typed model as the
    ''' unqualified name does elsewhere.
    ''' </summary>
    Public ReadOnly Property Area As Guid? Implements ILKTuitionApplicantViewModel.Area
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If Me.LKTuitionApplicantModel.Area.HasValue Then
                        Return Me.LKTuitionApplicantModel.Area
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property Area_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("Area", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return sTemp

        End Get
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Hidden by default when no area key is held.
                    If Area Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Property - RequestedArea"
    ''' <summary>
    ''' Nullable key of the requested area, held separately from Area.
    ''' </summary>
    Public ReadOnly Property RequestedArea As Guid? Implements ILKTuitionApplicantViewModel.RequestedArea
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTuitionApplicantModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not (LKTuitionApplicantModel Is Nothing) Then
                    If LKTuitionApplicantModel.RequestedArea.HasValue Then
                        Return LKTuitionApplicantModel.RequestedArea
                    End If
                End If

                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property RequestedArea_Label() As String
        Get
            Dim sTemp As String = ""

            If UserGetLabelDsc("RequestedArea", sTemp) = False Then
                sTemp = XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            End If

            Return sTemp

        End Get
    End Property

    Public ReadOnly Property RequestedArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestedArea")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' Example: an applicant with an Area but no RequestedArea shows Area and hides
                    ' this field when neither has an explicit setting.
                    If RequestedArea Is Nothing Then
                        Return False

                    Else
                        Return True

                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Asynchronous Processing"

    ''' <summary>
    ''' Loads the model through TuitionApplicantProxy only when none is attached. The parameter ID
    ''' hides the ID property inside this method, so the lookup always uses the caller's value.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim cr As ServerLKModelReplyContext(Of LKTuitionApplicantModel)

        ' A model that is already attached is kept as it is, even if its ID differs from the one
        ' passed in, and no lookup is made.
        If (Me.LKTuitionApplicantModel Is Nothing) Then

            ' A new proxy instance is created for each call. The method yields here until the
            ' lookup completes.
            cr = Await New TuitionApplicantProxy().TuitionApplicantLookupItemAsync(ID)

            ' On failure the reply is converted and returned, and the model slot stays Nothing, so
            ' every getter keeps returning its fallback.
            If (cr.Success = False) Then
                Return cr.ToServerReplyContext()
            Else
                ' Assigning through the typed property both stores the model in LKBaseModel and
                ' raises the LKTuitionApplicantModel change notification.
                Me.LKTuitionApplicantModel = cr.Model
            End If
        End If

        ' A freshly constructed reply is returned both after a successful load and when a model
        ' was already present, so callers cannot tell those two cases apart from the result.
        Return New ServerReplyContext
    End Function

#End Region

End Class
