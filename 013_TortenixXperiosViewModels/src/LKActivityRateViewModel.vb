' Presents one activity-rate lookup record to data bindings, with each model value behind a getter
' that returns a fixed placeholder in design mode or while no model is held. Beside each value sit
' a label getter, which prefers a user label and otherwise asks XperiosLanguage under a fixed key,
' and a visibility getter that turns the user's CheckVisibilityEnum setting into a Boolean. Under
' Notspecified, most of those visibility getters hide an empty or zero value. Code fields add a
' _Formatted getter that prefers a user-formatted value and otherwise maps known letters to fixed
' English text, plus one visibility flag per option. The model lives in the base class's
' LKBaseModel slot and is read afresh on every get. EnsureItemLoadedAsync fills it once from
' ActivityRateProxy, and the LKActivityRateModel setter is the one place in this class that raises
' a change notification.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model over one LKActivityRateModel in a lookup list. Every value property returns a
''' fixed placeholder in design mode or while no model is held. Each field has a translated
''' label and a visibility flag driven by user settings, and code fields also get readable text.
''' </summary>
Public Class LKActivityRateViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityRateViewModel
    ''' <summary>
    ''' Nothing is set up beyond the base constructor, so a new instance holds no model. Every value
    ''' getter returns its placeholder until LKActivityRateModel is assigned or
    ''' EnsureItemLoadedAsync succeeds.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "Model Properties"
    ''' <summary>
    ''' Any ILKActivityRateViewModel consumer can replace the model through this setter. Assigning
    ''' Nothing is accepted and sends every value getter back to its placeholder, and the next
    ''' EnsureItemLoadedAsync call will then go to the server again.
    ''' </summary>
    Public Property LKActivityRateModel As LKActivityRateModel Implements ILKActivityRateViewModel.LKActivityRateModel
        Get
            ' LKBaseModel on the base class holds the model, and this property is a typed view
            ' of that same storage. Setting either one replaces the single model that every
            ' getter below reads.
            Return LKBaseModel
        End Get
        Set(value As LKActivityRateModel)
            LKBaseModel = value
            ' The notification is raised after the store, so handlers that read the property
            ' see the new model.
            RaisePropertyChanged("LKActivityRateModel")
        End Set
    End Property

    ''' <summary>
    ''' This overrides the base ID, so code holding this object as an LKBaseViewModel gets the
    ''' rate's own ID, read from the model on each access. In design mode or while no model is held
    ''' it gets the same fixed placeholder instead.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both yield a fixed placeholder ID, so bindings
            ' never dereference Nothing.
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKActivityRateModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Labels are rebuilt on every read and nothing is cached, so a changed language or user label
    ''' appears whenever a binding reads this property again. This class raises no change
    ''' notification for it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Label As String
        Get
            ' dsc starts empty and is returned only when UserGetLabelDsc reports a user label.
            ' Otherwise the translated string is used.
            Dim dsc As String = ""
            ' The Boolean result alone picks the branch. If UserGetLabelDsc returns True while dsc
            ' is still empty, an empty label is shown rather than the translation.
            If (UserGetLabelDsc("ActivityRate", dsc)) Then
                Return dsc
            Else
                ' The string "ActivityRate" is the lookup key for both the user label and the
                ' translation. It does not follow the property name, so renaming the property
                ' changes neither lookup.
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every _Visible getter in this class has this shape and differs only in its settings key and
    ''' in what the Notspecified branch tests. Fields with nothing to test, such as this one and the
    ''' Boolean flags, return True there.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Hide and Show from the user settings decide outright. Notspecified falls back to
            ' a default, and any other enum value hides. This property has no value of its
            ' own, so the default is to show it.
            Select Case UserCodeCheckVisibility("ActivityRate")
                ' Neither design mode nor the held model is consulted here, so the user setting
                ' applies the same way before and after loading.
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
    ''' This is read again by ActivityRateDsc_Visible and, when the base name is empty, by
    ''' DisplayName. Its placeholder therefore decides both of those results while no model is held.
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc As String Implements ILKActivityRateViewModel.ActivityRateDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The bracketed text is non-empty, which is what lets ActivityRateDsc_Visible
                ' report True in design view under Notspecified.
                Return "(ActivityRateDsc Value)"
            Else
                ' A Nothing description passes through unchanged. ActivityRateDsc_Visible and
                ' DisplayName both treat it as empty through VB's string comparison with "".
                Return LKActivityRateModel.ActivityRateDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ActivityRateDsc", dsc)) Then
                Return dsc
            Else
                ' This uses the same English fallback as ActivityRate_Label but a separate
                ' key, so the two labels can be translated apart.
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            ' The description is read only inside the Notspecified branch, so Hide and Show decide
            ' without touching the model or the placeholder.
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' VB's = "" is True for both Nothing and an empty string, so a missing
                    ' description hides the field unless the setting says Show.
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

    ''' <summary>
    ''' The rate's account code, which the lookup's filter text may match as well as the
    ''' description.
    ''' </summary>
    Public ReadOnly Property AccountCode As String
        Get
            ' AccountCode implements no interface member here and has no label, visibility or
            ' formatted companion in this class. Bindings get only the raw value or the
            ' placeholder.
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return "(AccountCode Value)"
            Else
                ' The model's account code is returned as stored, Nothing included, with no
                ' trimming or conversion.
                Return LKActivityRateModel.AccountCode
            End If
        End Get
    End Property


    ''' <summary>
    ''' ActivityRateType feeds ActivityRateType_Formatted, ActivityRateType_Visible and
    ''' LookupIconColour, so this one placeholder sets the design-time result of all three.
    ''' </summary>
    Public ReadOnly Property ActivityRateType As String Implements ILKActivityRateViewModel.ActivityRateType
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholder "D" is the first code in the format table, so design view
                ' and an unloaded item read "Pupil Billed Tuition Charge".
                Return "D"
            Else
                ' The model's code is returned as stored. No trimming or case change happens
                ' before the format table or the icon colour compares it.
                Return LKActivityRateModel.ActivityRateType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateType_Formatted As String
        Get
            ' formatted starts empty, and a user-supplied value is returned whenever
            ' UserGetFormattedValue returns True, even an empty one. In that case the code table
            ' below is skipped entirely.
            Dim formatted As String = ""
            ' A formatted value supplied by the user settings replaces the built-in code table
            ' entirely.
            If (UserGetFormattedValue("ActivityRateType", formatted)) Then
                Return formatted
            Else
                ' Nothing and any code not listed below both give "", so an unrecognised code
                ' shows as blank text rather than the raw code.
                If (ActivityRateType Is Nothing) Then
                    Return ""
                Else
                    Select ActivityRateType
                        ' Each Case compares the whole string, so a code with a trailing space, or
                        ' a longer code such as "DG", matches nothing and formats as an empty
                        ' string.
                        Case "D"
                            Return "Pupil Billed Tuition Charge"
                        Case "G"
                            Return "Group Membership Charge"
                        Case "H"
                            Return "Hire Charge"
                        Case "S"
                            Return "School Billed Tuition Charge"
                        Case "W"
                            Return "School Billed Workshop Charge"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same key string "ActivityRateType" is passed to the label, formatted-value and
    ''' visibility helpers, each through its own call.
    ''' </summary>
    Public ReadOnly Property ActivityRateType_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ActivityRateType", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateType_Visible As Boolean
        Get
            ' As an example, Notspecified with a loaded type of "Q" still returns True, because
            ' only emptiness is tested. The formatted text for "Q" is "", though, so the field can
            ' show as blank.
            Select Case UserCodeCheckVisibility("ActivityRateType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing code hides the field by default. The "D" placeholder
                    ' keeps it visible while no model is loaded.
                    If ActivityRateType = "" Then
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
    ''' The option flags use descriptive setting keys rather than the single letters that
    ''' ActivityRateType_Formatted maps. A setting that hides an option must use these names.
    ''' </summary>
    Public ReadOnly Property ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            ' Visibility of each type option ignores the rate's current type. Only the user
            ' setting can hide an option, and by default every option is offered.
            Select Case UserCodeCheckVisibility("ActivityRateType_DirectTuitionCharge")
                ' Hide removes the option even when it is the rate's current type, because the
                ' current value is never read here.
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

    Public ReadOnly Property ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            ' Each option has its own key, so hiding this one leaves the other type options and
            ' ActivityRateType_Visible unaffected.
            Select Case UserCodeCheckVisibility("ActivityRateType_GroupMembershipCharge")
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

    Public ReadOnly Property ActivityRateType_HireCharge_Visible As Boolean
        Get
            ' Show and Notspecified return the same True for every option flag in this class, so
            ' an explicit Show setting changes nothing for an option.
            Select Case UserCodeCheckVisibility("ActivityRateType_HireCharge")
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

    Public ReadOnly Property ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            ' Five option flags sit beside the five type codes listed in
            ' ActivityRateType_Formatted. None of the flags tests the code, so no link between a
            ' flag and a letter is enforced here.
            Select Case UserCodeCheckVisibility("ActivityRateType_IndirectTuitionCharge")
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

    Public ReadOnly Property ActivityRateType_Workshop_Visible As Boolean
        Get
            ' A new type code gets no text and no option flag unless both are added. Until then it
            ' formats as an empty string, and LookupIconColour handles it through Case Else.
            Select Case UserCodeCheckVisibility("ActivityRateType_Workshop")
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
    ''' A rate whose fee varies with the time given, charged by the hour (ActivityRateChargeBasis
    ''' "H"): an external organisation's new plan year starts on the first of these.
    ''' </summary>
    Public ReadOnly Property IsVariableFee As Boolean
        Get
            ' This is recomputed from ActivityRateChargeBasis on each read, so with no model it
            ' compares the "H" placeholder. It raises no change notification of its own.
            Return ActivityRateChargeBasis = ActivityRateModel.ActivityRateChargeBasisEnum.HourlyRate
        End Get
    End Property

    ''' <summary>
    ''' This is read by ActivityRateChargeBasis_Formatted, ActivityRateChargeBasis_Visible and
    ''' IsVariableFee, so all three see the same placeholder when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis As String Implements ILKActivityRateViewModel.ActivityRateChargeBasis
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholder "H" reads "Charge per Hour" through
                ' ActivityRateChargeBasis_Formatted.
                Return "H"
            Else
                Return LKActivityRateModel.ActivityRateChargeBasis
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-formatted value overrides all six codes. The table below is used only when
            ' UserGetFormattedValue returns False.
            If (UserGetFormattedValue("ActivityRateChargeBasis", formatted)) Then
                Return formatted
            Else
                If (ActivityRateChargeBasis Is Nothing) Then
                    Return ""
                Else
                    Select ActivityRateChargeBasis
                        ' Six codes are mapped here. Any other letter, including one that means
                        ' something in another field such as "D", gives "".
                        Case "H"
                            Return "Charge per Hour"
                        Case "M"
                            Return "Monthly"
                        Case "P"
                            Return "Provision"
                        Case "S"
                            Return "Charge per Session"
                        Case "T"
                            Return "Charge per Term"
                        Case "Y"
                            Return "Charge per Year/Provision"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ActivityRateChargeBasis", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            ' Under Notspecified a Nothing or empty basis hides the field. An unknown basis such
            ' as "X" shows it even though its formatted text is "".
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ActivityRateChargeBasis = "" Then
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
    ''' Six basis option flags follow, keyed HourlyRate, Monthly, Provision, SessionRate, TermRate
    ''' and YearRate. User settings must use these key names, not the stored letters.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            ' Same rule for charge basis options: they are shown unless the user setting hides
            ' them, whatever basis the rate currently has.
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_HourlyRate")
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

    Public ReadOnly Property ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            ' Hiding this option changes neither IsVariableFee nor the current basis, and option
            ' flags feed nothing else in this class.
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_Monthly")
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

    Public ReadOnly Property ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_Provision")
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

    Public ReadOnly Property ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            ' SessionRate is a settings key only, and this class does not relate it to any code
            ' letter.
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_SessionRate")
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

    Public ReadOnly Property ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_TermRate")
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

    Public ReadOnly Property ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateChargeBasis_YearRate")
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
    ''' This is read by ActivityPlanType_Formatted and ActivityPlanType_Visible, and the placeholder
    ''' makes both non-empty before loading.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType As String Implements ILKActivityRateViewModel.ActivityPlanType
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholder "C" reads "Classroom Lesson" through
                ' ActivityPlanType_Formatted.
                Return "C"
            Else
                Return LKActivityRateModel.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Formatted As String
        Get
            Dim formatted As String = ""
            ' User-formatted text replaces the seven-code table below whenever
            ' UserGetFormattedValue returns True.
            If (UserGetFormattedValue("ActivityPlanType", formatted)) Then
                Return formatted
            Else
                If (ActivityPlanType Is Nothing) Then
                    Return ""
                Else
                    Select ActivityPlanType
                        Case "C"
                            Return "Classroom Lesson"
                        Case "F"
                            Return "First Period"
                        Case "G"
                            Return "Group Lesson"
                        Case "I"
                            Return "Individual Lesson"
                        Case "M"
                            Return "Misc"
                        Case "S"
                            Return "Shared Lesson"
                        ' "U" is a listed code with its own text, "Undefined". That differs from
                        ' an unlisted code, which gives "" and so looks blank.
                        Case "U"
                            Return "Undefined"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ActivityPlanType", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Under Notspecified only a Nothing or empty plan type hides the field, and
                    ' "U" counts as a value and shows.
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


    ''' <summary>
    ''' Seven option flags match the seven plan types listed in ActivityPlanType_Formatted by name,
    ''' not by letter. None of them reads the current plan type.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ClassroomLesson_Visible As Boolean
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

    Public ReadOnly Property ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_FirstPeriod")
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

    Public ReadOnly Property ActivityPlanType_GroupLesson_Visible As Boolean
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

    Public ReadOnly Property ActivityPlanType_IndividualLesson_Visible As Boolean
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

    Public ReadOnly Property ActivityPlanType_Misc_Visible As Boolean
        Get
            ' Misc is offered by default like the other plan options, so hiding it needs an
            ' explicit Hide under "ActivityPlanType_Misc".
            Select Case UserCodeCheckVisibility("ActivityPlanType_Misc")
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

    Public ReadOnly Property ActivityPlanType_SharedLesson_Visible As Boolean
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

    Public ReadOnly Property ActivityPlanType_Undefined_Visible As Boolean
        Get
            ' The Undefined option is shown by default too, so it is offered alongside real lesson
            ' types unless the setting hides it.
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


    ''' <summary>
    ''' Duration has no _Formatted companion, so it reaches bindings as a plain Integer, and this
    ''' class fixes no unit for it.
    ''' </summary>
    Public ReadOnly Property Duration As Integer Implements ILKActivityRateViewModel.Duration
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1
            Else
                Return LKActivityRateModel.Duration
            End If
        End Get
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("Duration", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' As an example, a loaded Duration of 0 under Notspecified hides the field, while a
            ' Duration of -1 shows it, because only equality with zero is tested.
            Select Case UserCodeCheckVisibility("Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero duration hides the field by default. Design mode and a missing
                    ' model give 1, so an unloaded item still shows it.
                    If Duration = 0 Then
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
    ''' Despite its name this is a Boolean with no formatted text. With no model it returns False,
    ''' like the other flags.
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType As Boolean Implements ILKActivityRateViewModel.BandTimeEquivType
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.BandTimeEquivType
            End If
        End Get
    End Property
    Public ReadOnly Property BandTimeEquivType_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("BandTimeEquivType", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
        End Get
    End Property

    Public ReadOnly Property BandTimeEquivType_Visible As Boolean
        Get
            ' The flag's value is never read here; only the settings key "BandTimeEquivType"
            ' matters.
            Select Case UserCodeCheckVisibility("BandTimeEquivType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so by default the field shows whether the
                    ' flag is True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This is a Single, so a stored 0.1 is held as the nearest Single, which the default "{0}"
    ''' formatting shows back as "0.1".
    ''' </summary>
    Public ReadOnly Property ContactTimeEquiv As Single Implements ILKActivityRateViewModel.ContactTimeEquiv
        Get
            ' The placeholder 1.0 keeps ContactTimeEquiv_Visible True before loading.
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1.0
            Else
                Return LKActivityRateModel.ContactTimeEquiv
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeEquiv_Formatted As String
        Get
            ' formatted starts empty, and a True result from UserGetFormattedValue returns it as
            ' the helper left it, which skips the default number format.
            Dim formatted As String = ""
            If (UserGetFormattedValue("ContactTimeEquiv", formatted)) Then
                Return formatted
            Else
                ' "{0}" uses the current culture with no rounding, so 1.5 shows as "1,5" under
                ' a culture that uses a decimal comma.
                Return String.Format("{0}", ContactTimeEquiv)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ContactTimeEquiv", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Visible As Boolean
        Get
            ' As an example, under Notspecified a loaded value of 0.5 shows, exactly 0 hides, and
            ' negative values also show.
            Select Case UserCodeCheckVisibility("ContactTimeEquiv")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This is an exact comparison on a Single. Only 0 hides the field, and any
                    ' non-zero value, however small, shows it.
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


    ''' <summary>
    ''' This is the pupil count for band 1 as stored. This class has no pupil count for band 2, only
    ''' its duration.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand1Pupils As Integer Implements ILKActivityRateViewModel.ContactTimeBand1Pupils
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1
            Else
                Return LKActivityRateModel.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand1Pupils_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ContactTimeBand1Pupils", dsc)) Then
                Return dsc
            Else
                ' The fallback text differs from the key. Translations are still found under
                ' "ContactTimeBand1Pupils".
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand1Pupils")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A zero pupil count hides the field by default. The placeholder of 1
                    ' keeps it visible before loading.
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


    Public ReadOnly Property ContactTimeBand1Duration As Single Implements ILKActivityRateViewModel.ContactTimeBand1Duration
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholders for both band durations are 1.0, so both band fields show
                ' before loading.
                Return 1.0
            Else
                Return LKActivityRateModel.ContactTimeBand1Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand1Duration_Formatted As String
        Get
            Dim formatted As String = ""
            ' Each band has its own formatted-value key, so a user setting can format band 1 and
            ' band 2 differently.
            If (UserGetFormattedValue("ContactTimeBand1Duration", formatted)) Then
                Return formatted
            Else
                ' Same culture-dependent default formatting as ContactTimeEquiv_Formatted. The
                ' placeholder 1.0 shows as "1".
                Return String.Format("{0}", ContactTimeBand1Duration)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ContactTimeBand1Duration", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Visible As Boolean
        Get
            ' As an example, a band 1 duration of 0.25 shows and exactly 0 hides. Each band
            ' decides this on its own value.
            Select Case UserCodeCheckVisibility("ContactTimeBand1Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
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


    ''' <summary>
    ''' Band 2 repeats band 1's duration getters with its own keys. Nothing here checks one band
    ''' against the other.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand2Duration As Single Implements ILKActivityRateViewModel.ContactTimeBand2Duration
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1.0
            Else
                Return LKActivityRateModel.ContactTimeBand2Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand2Duration_Formatted As String
        Get
            Dim formatted As String = ""
            If (UserGetFormattedValue("ContactTimeBand2Duration", formatted)) Then
                Return formatted
            Else
                ' The default formatting is the same culture-dependent "{0}" as band 1, so 2.5
                ' shows as "2.5" under en-US.
                Return String.Format("{0}", ContactTimeBand2Duration)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("ContactTimeBand2Duration", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Visible As Boolean
        Get
            ' Band 2 hides on its own zero: a band 2 duration of 0 hides this field under
            ' Notspecified even when band 1 is non-zero.
            Select Case UserCodeCheckVisibility("ContactTimeBand2Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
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


    ''' <summary>
    ''' Flags return False with no model, while their _Visible getters return True by default. An
    ''' unloaded item therefore shows the flag as unset rather than hiding it.
    ''' </summary>
    Public ReadOnly Property OfferInstallments As Boolean Implements ILKActivityRateViewModel.OfferInstallments
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.OfferInstallments
            End If
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("OfferInstallments", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            ' As with the other Boolean fields, visibility ignores the flag's value, so turning
            ' installments off does not hide this field.
            Select Case UserCodeCheckVisibility("OfferInstallments")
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
    ''' This is read by FreePeriods_Formatted and FreePeriods_Visible, and the placeholder makes
    ''' both non-empty before loading.
    ''' </summary>
    Public ReadOnly Property FreePeriods As String Implements ILKActivityRateViewModel.FreePeriods
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholder "A" reads "Academic Year" through FreePeriods_Formatted.
                Return "A"
            Else
                Return LKActivityRateModel.FreePeriods
            End If
        End Get
    End Property

    Public ReadOnly Property FreePeriods_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-formatted value replaces the four-code table, as it does for the other code
            ' fields.
            If (UserGetFormattedValue("FreePeriods", formatted)) Then
                Return formatted
            Else
                ' A Nothing value gives "", and so do codes outside "A", "N", "T" and "Y".
                If (FreePeriods Is Nothing) Then
                    Return ""
                Else
                    Select FreePeriods
                        ' Four codes are mapped here. "Y" reads "Year", whereas in
                        ' ActivityRateChargeBasis_Formatted "Y" reads "Charge per Year/Provision",
                        ' so each field's letters carry their own meaning.
                        Case "A"
                            Return "Academic Year"
                        Case "N"
                            Return "None"
                        Case "T"
                            Return "Term"
                        Case "Y"
                            Return "Year"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property FreePeriods_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("FreePeriods", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
        End Get
    End Property

    Public ReadOnly Property FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FreePeriods")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing code hides the field by default. A real code,
                    ' including "N", keeps it visible.
                    If FreePeriods = "" Then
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
    ''' These four option flags for FreePeriods are keyed by name. The None option is offered by
    ''' default like the rest, and none of them reads the current value.
    ''' </summary>
    Public ReadOnly Property FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FreePeriods_AcademicYear")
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

    Public ReadOnly Property FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FreePeriods_None")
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

    Public ReadOnly Property FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FreePeriods_Term")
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

    Public ReadOnly Property FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FreePeriods_Year")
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
    ''' The model's flag is returned as stored. The class derives nothing from it, so it has no
    ''' formatted companion.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart As Boolean Implements ILKActivityRateViewModel.OfferTermBreakStart
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.OfferTermBreakStart
            End If
        End Get
    End Property
    Public ReadOnly Property OfferTermBreakStart_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("OfferTermBreakStart", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
        End Get
    End Property

    ''' <summary>
    ''' A flag with no empty state, so it is shown by default.
    ''' </summary>
    Public ReadOnly Property OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferTermBreakStart")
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
    ''' OfferDelivery is a plain pass-through with the placeholder False, like the other flags.
    ''' </summary>
    Public ReadOnly Property OfferDelivery As Boolean Implements ILKActivityRateViewModel.OfferDelivery
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.OfferDelivery
            End If
        End Get
    End Property
    Public ReadOnly Property OfferDelivery_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("OfferDelivery", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
        End Get
    End Property

    Public ReadOnly Property OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDelivery")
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
    ''' RequestDeposit is independent of OfferInstallments here, and the class does not tie the two
    ''' flags together.
    ''' </summary>
    Public ReadOnly Property RequestDeposit As Boolean Implements ILKActivityRateViewModel.RequestDeposit
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.RequestDeposit
            End If
        End Get
    End Property
    Public ReadOnly Property RequestDeposit_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("RequestDeposit", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
        End Get
    End Property

    Public ReadOnly Property RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDeposit")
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


    Public ReadOnly Property DiscountIfPupilInCentreTuition As Single Implements ILKActivityRateViewModel.DiscountIfPupilInCentreTuition
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' Each discount uses the same 1.0 placeholder, which formats as "100.00%"
                ' under en-US.
                Return 1.0
            Else
                Return LKActivityRateModel.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-formatted discount replaces the percentage text entirely, so it need not
            ' contain a percent sign.
            If (UserGetFormattedValue("DiscountIfPupilInCentreTuition", formatted)) Then
                Return formatted
            Else
                ' P2 multiplies by 100 and follows the current culture. Under en-US, 0.15
                ' shows as "15.00%" and the 1.0 placeholder as "100.00%".
                Return String.Format("{0:P2}", DiscountIfPupilInCentreTuition)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("DiscountIfPupilInCentreTuition", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            ' As an example, a loaded discount of 0.2 shows under Notspecified, while 0 hides it
            ' even though "0.00%" would be readable text.
            Select Case UserCodeCheckVisibility("DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A discount of 0 hides the field by default. The 1.0 placeholder keeps it
                    ' visible for an unloaded item.
                    If DiscountIfPupilInCentreTuition = 0 Then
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
    ''' The four discounts are Single fractions read straight from the model with no clamping. A
    ''' value of 1.25 reaches the P2 formatting unchanged and shows as "125.00%" under en-US.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition As Single Implements ILKActivityRateViewModel.DiscountIfPupilInDirectSchoolTuition
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1.0
            Else
                Return LKActivityRateModel.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim formatted As String = ""
            If (UserGetFormattedValue("DiscountIfPupilInDirectSchoolTuition", formatted)) Then
                Return formatted
            Else
                ' Same P2 rule: 0.05 shows as "5.00%" under en-US.
                Return String.Format("{0:P2}", DiscountIfPupilInDirectSchoolTuition)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("DiscountIfPupilInDirectSchoolTuition", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            ' The zero test is on the raw Single, so a tiny non-zero discount such as 0.00001
            ' keeps the field visible even though P2 formats it as "0.00%" under en-US.
            Select Case UserCodeCheckVisibility("DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If DiscountIfPupilInDirectSchoolTuition = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition As Single Implements ILKActivityRateViewModel.DiscountIfPupilInIndirectSchoolTuition
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1.0
            Else
                Return LKActivityRateModel.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim formatted As String = ""
            If (UserGetFormattedValue("DiscountIfPupilInIndirectSchoolTuition", formatted)) Then
                Return formatted
            Else
                Return String.Format("{0:P2}", DiscountIfPupilInIndirectSchoolTuition)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("DiscountIfPupilInIndirectSchoolTuition", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If DiscountIfPupilInIndirectSchoolTuition = 0 Then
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
    ''' The group discount follows the same pattern. With no model it also returns 1.0, which its
    ''' _Visible getter treats as non-zero.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup As Single Implements ILKActivityRateViewModel.DiscountIfPupilInGroup
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return 1.0
            Else
                Return LKActivityRateModel.DiscountIfPupilInGroup
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountIfPupilInGroup_Formatted As String
        Get
            Dim formatted As String = ""
            If (UserGetFormattedValue("DiscountIfPupilInGroup", formatted)) Then
                Return formatted
            Else
                Return String.Format("{0:P2}", DiscountIfPupilInGroup)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInGroup_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("DiscountIfPupilInGroup", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If DiscountIfPupilInGroup = 0 Then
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
    ''' This is read by BillingMethod_Formatted and BillingMethod_Visible, and a Nothing method from
    ''' the model reaches both.
    ''' </summary>
    Public ReadOnly Property BillingMethod As String Implements ILKActivityRateViewModel.BillingMethod
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                ' The placeholder "D" reads "Diary" through BillingMethod_Formatted.
                Return "D"
            Else
                Return LKActivityRateModel.BillingMethod
            End If
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim formatted As String = ""
            If (UserGetFormattedValue("BillingMethod", formatted)) Then
                Return formatted
            Else
                ' Only "D" and "S" have text, and anything else shows as "".
                If (BillingMethod Is Nothing) Then
                    Return ""
                Else
                    Select BillingMethod
                        ' "D" also appears in ActivityRateType with a different meaning. These
                        ' tables are separate and share nothing but the letter.
                        Case "D"
                            Return "Diary"
                        Case "S"
                            Return "Schedule"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("BillingMethod", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillingMethod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing method hides the field by default. The "D"
                    ' placeholder keeps it visible before loading.
                    If BillingMethod = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property BillingMethod_Diary_Visible As Boolean
        Get
            ' Both method options are offered unless the user setting hides them, regardless
            ' of the current method.
            Select Case UserCodeCheckVisibility("BillingMethod_Diary")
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

    Public ReadOnly Property BillingMethod_Schedule_Visible As Boolean
        Get
            ' Schedule is offered unless hidden, even when the current method is Diary.
            Select Case UserCodeCheckVisibility("BillingMethod_Schedule")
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
    ''' With no model held this returns False, so an unloaded item reads as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' This overrides the base Archive, so code reading Archive through LKBaseViewModel
            ' sees the model's flag once a model is held.
            If Bootstrapper.IsDesignMode OrElse LKActivityRateModel Is Nothing Then
                Return False
            Else
                Return LKActivityRateModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim dsc As String = ""
            If (UserGetLabelDsc("Archive", dsc)) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Archive is a flag, so it shows by default whether it is set or not.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The name comes from the base first and from the rate's description second.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim result As String
            ' The base display name wins. Only an empty result falls back to the description,
            ' and VB's = "" is also True for Nothing, so a Nothing result falls back too.
            result = GetDisplayName()
            If result = "" Then
                ' With no model loaded this is the placeholder "(ActivityRateDsc Value)", not
                ' an empty string, so an unloaded item still shows a name.
                result = ActivityRateDsc
            End If
            ' As an example, if GetDisplayName returns "Custom", the description is never read. If
            ' it returns "" and the loaded description is Nothing, Nothing is returned.
            Return result
        End Get
    End Property

#End Region

#Region "Non-Model Properties"
    ''' <summary>
    ''' A value derived from ActivityRateType alone, with no user-setting override.
    ''' </summary>
    Public ReadOnly Property LookupIconColour As String
        Get
            ' ActivityRateType returns "D" when no model is held, so an unloaded item gets
            ' "17". A Nothing type matches no Case and ends in Case Else.
            Select Case ActivityRateType
                Case "D"
                    ' The colour goes out as the number's string form. Only "D" and "G" have
                    ' their own value, and every other type shares "20".
                    Return CStr(17)
                Case "G"
                    Return CStr(19)
                ' Case Else covers the remaining formatted type codes "H", "S" and "W", as well as
                ' any unlisted code.
                Case Else
                    Return CStr(20)
            End Select
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Loads only while no model is held. Once a model is set, every later call returns a new
    ''' reply context straight away and does not contact the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        ' The ID argument is not compared with the held model's ID, so a call with another ID
        ' while a model is held returns at once and keeps the current model. Clearing
        ' LKActivityRateModel first lets a new ID load.
        If LKActivityRateModel IsNot Nothing Then
            ' A cached model and a fresh load both return a new ServerReplyContext, so the
            ' caller cannot tell them apart.
            Return New ServerReplyContext()
        End If

        ' A new proxy is created for each load and is not kept after the call.
        Dim proxy As New ActivityRateProxy()
        ' Exceptions from the proxy call are not caught here. They surface through the
        ' returned task, and the model is left unset.
        Dim reply = Await proxy.ActivityRateLookupItemAsync(ID)
        ' On failure the server's reply is handed back and the model stays Nothing. Callers
        ' must check the returned context, and a later call will try the load again.
        If Not reply.Success Then
            Return reply.ToServerReplyContext()
        End If

        ' Assigning through the property, not through LKBaseModel directly, raises the change
        ' notification for LKActivityRateModel.
        LKActivityRateModel = reply.Model
        ' If a successful reply carries Nothing as its Model, the assignment leaves the model
        ' Nothing and every getter keeps its placeholder. The next call then queries the server
        ' again.
        Return New ServerReplyContext()
    End Function

#Region "Custom Code"

#End Region
End Class
