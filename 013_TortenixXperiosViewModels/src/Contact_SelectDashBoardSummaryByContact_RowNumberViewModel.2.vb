' Exposes one row of a contact's dashboard booking summary to data binding by wrapping each
' ItemModel column in a typed property. Each column gets a _Label, a _Visible flag and a _ToolTip,
' and each date column also gets a _Formatted dd-MMM-yy text. Value getters return a fixed
' placeholder in design mode and the type's default when ItemModel is Nothing; setters do nothing
' without a model and raise notification only when ChangePropertyValue returns True. The companion
' getters first call UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip or
' UserGetFormattedValue, and fall back to built-in text or rules only when that call declines. No
' companion stores anything: the visibility and formatted getters re-read the value property on
' every call, so each date setter raises its _Formatted name right after the value name.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' One row of the contact's dashboard booking summary. Each column has a value, a translated
''' label, a visibility rule, a tooltip, and for dates a formatted string. All values are read
''' from and written to ItemModel, and every getter tolerates a missing ItemModel.
''' </summary>
Public Partial Class Contact_SelectDashBoardSummaryByContact_RowNumberViewModel
    Inherits ListItemBaseViewModel

#Region "Parent Collection"

#End Region

#Region "Custom User Code for Raising EQWBs (3)"

#End Region

#Region "Custom Internal Functions and Subs"
    ''' <summary>
    ''' Don't do much in an Initialise, as it's called early on during the creation process
    ''' </summary>
    Private Sub InitialiseViewModel()

    End Sub
#End Region

#Region "Column Properties"
#Region "ActivityPlanDsc"

    ''' <summary>
    ''' MaxLength matches the varchar(100) column, but the setter does not check the length
    ''' against it.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String    'varchar(100)
        Get
            ' IsDesignMode is tested before ItemModel, so in the designer this getter returns the
            ' placeholder even when a model is attached. ActivityPlanDsc_Visible then sees
            ' non-empty text and, under CodeDefined, shows the column in a view-only preview.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                ' A missing model yields Nothing instead of an exception. The label, visibility
                ' and tooltip getters of this row can therefore be read before ItemModel is
                ' assigned, and in view-only mode the column is hidden.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ActivityPlanDsc
            End If
        End Get
        Set(value As String)    'varchar(100) 1
            ' A Nothing assignment is silently ignored, so this property can never be cleared
            ' to null through the setter. Assigning "" does go through.
            If value Is Nothing Then Exit Property
            ' While ItemModel is Nothing the assignment is dropped and no notification is raised.
            ' A value set before the model is attached is not held anywhere and has to be assigned
            ' again once the model exists.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ActivityPlanDsc
                ' Change notification is raised only when ChangePropertyValue reports a
                ' change. Assigning the current value again fires no PropertyChanged.
                If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                    ' Only the value name is raised here. ActivityPlanDsc_Visible reads this value
                    ' in view-only mode, but this setter does not raise that name, so clearing the
                    ' text to "" does not by itself signal the visibility flag.
                    RaisePropertyChanged("ActivityPlanDsc")
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is built afresh on every read with no backing field. A change in UserGetLabelDsc's
    ''' answer or in the language strings is therefore picked up the next time a binding reads the
    ''' property.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String

        Get
            ' Lbl starts as "", so if UserGetLabelDsc returns True but leaves Lbl unchanged, the
            ' label is an empty string rather than Nothing.
            Dim Lbl As String = ""
            ' A user-defined label wins. The language lookup runs only when UserGetLabelDsc
            ' returns False.
            If UserGetLabelDsc("ActivityPlanDsc", Lbl) = False Then

                ' The second argument is the English fallback, used when no translation exists
                ' for the key.
                Lbl = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return Lbl
        End Get

    End Property

    ''' <summary>
    ''' Worked case: UserCodeCheckVisibility returns CodeDefined, ViewMode is ViewOnly and
    ''' ActivityPlanDsc is "", so the result is False. The same row in any other view mode gives
    ''' True. A Hidden result gives False whatever the text holds.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get

            ' A Boolean local starts as False, but every branch of the Select below assigns it, so
            ' that starting value never decides the result.
            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                ' An explicit Hidden or Visible from UserCodeCheckVisibility overrides the
                ' view-mode rule entirely. Only CodeDefined falls through to the empty-value
                ' check.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    ' The empty-value test applies only in ViewOnly mode. In every other mode
                    ' the field is shown even when it is empty.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' The "" comparison also matches Nothing. A null description and
                            ' an empty one both hide the field in view-only mode.
                            If ActivityPlanDsc = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                ' Any other CheckVisibilityEnum result hides the field, so a new enum member
                ' defaults to hidden until it is handled here.
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    ''' <summary>
    ''' The lookup key here is the property name itself, while several later tooltips use a
    ''' different key. No other tooltip in this class reads "ActivityPlanDsc", so what is configured
    ''' under it appears only on this column.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            ' In VB a Nothing string compares equal to "", so this line turns a Nothing
            ' tooltip into an empty string. Callers always receive a non-null tooltip even if
            ' UserDefinedToolTip returns Nothing.
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "BookingTuitionApplicant"

    <VSEditor("tblConsultationEventBooking", "BookingTuitionApplicant")>
    Public Property BookingTuitionApplicant As Guid?    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The return type is Guid?, so Nothing here really is null, unlike the
                ' non-nullable Guid properties.
                If ItemModel Is Nothing Then Return Nothing
                ' A null model value passes through as null. This property only returns
                ' Nothing when the ItemModel itself is missing.
                If ItemModel.BookingTuitionApplicant Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.BookingTuitionApplicant
                End If
            End If
        End Get
        Set(value As Guid?)    'uniqueidentifier 2
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.BookingTuitionApplicant
                ' The Guid? comparison lets the value be set to null. Unlike the string
                ' setters, Nothing is passed on rather than ignored.
                If ChangePropertyValue(Of Guid?)(ItemModel.BookingTuitionApplicant, value, "BookingTuitionApplicant") Then
                    ' Only BookingTuitionApplicant is raised. BookingTuitionApplicant_Visible
                    ' depends on whether this value is null in view-only mode, but its name is not
                    ' raised when the value is set to or from Nothing.
                    RaisePropertyChanged("BookingTuitionApplicant")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property BookingTuitionApplicant_Label As String

        Get
            Dim Lbl As String = ""
            ' The label key is the property name, while the tooltip below is keyed
            ' "TuitionApplicant". The label and the tooltip for this column are therefore
            ' configured under different names.
            If UserGetLabelDsc("BookingTuitionApplicant", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("BookingTuitionApplicant", "Booking Tuition Applicant")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property BookingTuitionApplicant_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined with ViewMode ViewOnly and a null model value gives False. The
            ' same row in any other view mode gives True, because only the ViewOnly branch looks
            ' at the value at all.
            Select Case UserCodeCheckVisibility("BookingTuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null booking applicant hides the field in view-only mode. Any
                            ' non-null Guid, including Guid.Empty, shows it.
                            If BookingTuitionApplicant Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property BookingTuitionApplicant_ToolTip As String
        Get
            ' The tooltip is looked up under "TuitionApplicant", the same key that
            ' TuitionApplicant_ToolTip uses. Both fields show the same tooltip.
            Dim ToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ConsultationEvent"

    <VSEditor("tblConsultationEvent", "ConsultationEvent")>
    Public Property ConsultationEvent As Guid    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' In a Guid property, Return Nothing gives Guid.Empty. Callers cannot tell "no
                ' ItemModel" apart from an empty key.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ConsultationEvent
            End If
        End Get
        Set(value As Guid)    'uniqueidentifier 3
            ' The setter's parameter is a non-nullable Guid, so this column cannot be made null
            ' through it. Assigning Nothing from VB code passes the default Guid to
            ' ChangePropertyValue instead.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ConsultationEvent
                If ChangePropertyValue(Of Guid)(ItemModel.ConsultationEvent, value, "ConsultationEvent") Then
                    ' No companion name is raised, and none is needed for visibility:
                    ' ConsultationEvent_Visible does not read the stored value.
                    RaisePropertyChanged("ConsultationEvent")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEvent_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ConsultationEvent", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Only UserCodeCheckVisibility can hide this column. Hidden, or any enum value not
            ' handled here, gives False. Visible and CodeDefined both give True, whatever key the
            ' row holds.
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        ' ConsultationEvent has no ViewOnly branch, so under CodeDefined it is
                        ' always visible, even when it holds Guid.Empty.
                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ConsultationEvent_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEvent")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ConsultationEventBooking"

    <VSEditor("tblConsultationEventBooking", "ConsultationEventBooking")>
    Public Property ConsultationEventBooking As Guid?    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returning Nothing keeps the nullable result null.
                ' ConsultationEventBooking_Visible then hides the column in view-only mode for a
                ' row with no model exactly as it does for a null booking key.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.ConsultationEventBooking Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ConsultationEventBooking
                End If
            End If
        End Get
        Set(value As Guid?)    'uniqueidentifier 4
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ConsultationEventBooking
                If ChangePropertyValue(Of Guid?)(ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
                    ' Setting the booking key to or from Nothing changes what
                    ' ConsultationEventBooking_Visible returns in view-only mode, yet only the
                    ' value name is raised here.
                    RaisePropertyChanged("ConsultationEventBooking")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventBooking_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ConsultationEventBooking", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined and ViewOnly with a non-null key shows the column, a null key
            ' hides it, and a Hidden result hides it in any mode, whatever the key.
            Select Case UserCodeCheckVisibility("ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null booking key hides the field in view-only mode.
                            If ConsultationEventBooking Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ConsultationEventBooking_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventBooking")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ConsultationEventDsc"

    <VSEditor("tblConsultationEvent", "ConsultationEventDsc", MaxLength:=100)>
    Public Property ConsultationEventDsc As String    'varchar(100)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so ConsultationEventDsc_Visible shows this column
                ' in a view-only designer preview when UserCodeCheckVisibility returns
                ' CodeDefined.
                Return "(ConsultationEventDsc Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ConsultationEventDsc
            End If
        End Get
        Set(value As String)    'varchar(100) 5
            ' The Nothing test comes before the model test, so a Nothing assignment returns at
            ' once whether or not a model is attached. The model is never touched in that case.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ConsultationEventDsc
                If ChangePropertyValue(Of String)(ItemModel.ConsultationEventDsc, value, "ConsultationEventDsc") Then
                    RaisePropertyChanged("ConsultationEventDsc")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventDsc_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ConsultationEventDsc", Lbl) = False Then

                ' This fallback text is the same as the ConsultationEvent label. Without
                ' translations or overrides, both columns show "Consultation Event".
                Lbl = XperiosLanguage.GetLanguageString("ConsultationEventDsc", "Consultation Event")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ConsultationEventDsc_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("ConsultationEventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' Example in view-only mode under CodeDefined: a description of "Event
                            ' A" shows the column. A description of "" hides it, and so does a row
                            ' with no model, since the getter then returns Nothing. A description
                            ' of a single space is not equal to "", so it still shows.
                            If ConsultationEventDsc = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ConsultationEventDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventDsc")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ConsultationEventSession"

    <VSEditor("tblConsultationEventSession", "ConsultationEventSession")>
    Public Property ConsultationEventSession As Guid    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                ' The stored session key is returned as is. No companion getter in this class
                ' depends on it except the tooltip, which does not read the value.
                Return ItemModel.ConsultationEventSession
            End If
        End Get
        Set(value As Guid)    'uniqueidentifier 6
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ConsultationEventSession
                If ChangePropertyValue(Of Guid)(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then
                    ' Only the value name is raised. There is no formatted companion for this
                    ' column, and its visibility does not depend on the value.
                    RaisePropertyChanged("ConsultationEventSession")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ConsultationEventSession_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ConsultationEventSession", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        ' ConsultationEventSession has no empty check, so under CodeDefined it
                        ' shows in every view mode.
                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ConsultationEventSession_ToolTip As String
        Get
            ' The key is the property name, so a tooltip configured under
            ' "ConsultationEventSession" reaches only this column.
            Dim ToolTip As String = UserDefinedToolTip("ConsultationEventSession")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "Contact"

    <VSEditor("tblTuitionApplicant", "ContactID")>
    Public Property ContactID As Guid?    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing model gives Nothing, which ContactID_Visible cannot tell apart from a
                ' null contact. Both hide the column in view-only mode under CodeDefined.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.ContactID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ContactID
                End If
            End If
        End Get
        Set(value As Guid?)    'uniqueidentifier 7
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactID
                If ChangePropertyValue(Of Guid?)(ItemModel.ContactID, value, "ContactID") Then
                    ' ContactID_Visible tests this value for null in view-only mode, but only
                    ' ContactID is raised when it changes.
                    RaisePropertyChanged("ContactID")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactID", Lbl) = False Then

                ' The label key is "ContactID" while the tooltip key is "Debtor". Renaming the
                ' label in the language strings therefore does not change the tooltip text, and
                ' the reverse holds too.
                Lbl = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined with ViewMode ViewOnly and a non-null ContactID gives True. A
            ' null ContactID gives False. In any other view mode the result is True even for a
            ' null contact.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null ContactID hides the field in view-only mode. Any Guid
                            ' value, including Guid.Empty, shows it.
                            If ContactID Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' The tooltip key is "Debtor", not "ContactID". Whatever is configured under
            ' "Debtor" appears here.
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ContactJoined"

    Public ReadOnly Property ContactJoined_Formatted As String
        Get
            ' Res starts as "". A True result from UserGetFormattedValue that leaves Res untouched
            ' therefore gives an empty text, just as a null date does when that call returns
            ' False.
            Dim Res As String = ""
            ' A user-supplied formatted value takes priority. The built-in "dd-MMM-yy" text is
            ' used only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("ContactJoined", Res) = False Then

                ' A nullable date with no value formats to "", so the bound text is blank
                ' rather than showing a placeholder date.
                If ContactJoined.HasValue Then

                    ' The format is day, abbreviated month and two-digit year, using the UI
                    ' culture. For example, 01-Jan-2000 becomes "01-Jan-00" in English. The
                    ' month abbreviation changes with CurrentUICulture, not with
                    ' CurrentCulture.
                    Res = ContactJoined.Value.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

                End If

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEventBooking", "ContactJoined")>
    Public Property ContactJoined As Date?    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this placeholder with the current culture, and it is used only
                ' in design mode.
                Return CDate("01-Jan-2000")
            Else
                ' A missing model and a null model date both come back as Nothing. In either case
                ' ContactJoined_Formatted gives "" and ContactJoined_Visible gives False in
                ' view-only mode.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.ContactJoined Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ContactJoined
                End If
            End If
        End Get
        Set(value As Date?)    'datetime 8
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ContactJoined
                If ChangePropertyValue(Of Date?)(ItemModel.ContactJoined, value, "ContactJoined") Then
                    RaisePropertyChanged("ContactJoined")
                    ' ContactJoined_Formatted is derived from this value, so it must be raised
                    ' too. Without it, bound text would keep showing the old date.
                    RaisePropertyChanged("ContactJoined_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ContactJoined_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactJoined", Lbl) = False Then

                ' With no label override and no translation, the text falls back to "Contact
                ' Joined". The key and the fallback text are both fixed here, so renaming the
                ' property leaves the lookup unchanged.
                Lbl = XperiosLanguage.GetLanguageString("ContactJoined", "Contact Joined")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ContactJoined_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example under CodeDefined in ViewOnly with an English UI culture: a join date of
            ' 01-Jan-2000 shows the column, and ContactJoined_Formatted gives "01-Jan-00". A null
            ' date hides the column and formats to "".
            Select Case UserCodeCheckVisibility("ContactJoined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null join date hides the field in view-only mode.
                            If ContactJoined Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ContactJoined_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ContactJoined")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "DateBooked"

    Public ReadOnly Property DateBooked_Formatted As String
        Get
            Dim Res As String = ""
            ' UserGetFormattedValue is asked before the date is read, so a text it supplies is
            ' returned even when DateBooked is null. The HasValue guard matters only when that
            ' call returns False.
            If UserGetFormattedValue("DateBooked", Res) = False Then

                ' A null DateBooked formats to "".
                If DateBooked.HasValue Then

                    ' Only the day, month and year are printed. Any time of day held in DateBooked
                    ' is dropped, so two bookings on the same day format to the same text.
                    Res = DateBooked.Value.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

                End If

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEventBooking", "DateBooked")>
    Public Property DateBooked As Date?    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' With no model this returns Nothing. DateBooked_Formatted then gives "" when
                ' UserGetFormattedValue returns False, and DateBooked_Visible hides the column in
                ' view-only mode.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.DateBooked Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.DateBooked
                End If
            End If
        End Get
        Set(value As Date?)    'datetime 9
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.DateBooked
                If ChangePropertyValue(Of Date?)(ItemModel.DateBooked, value, "DateBooked") Then
                    RaisePropertyChanged("DateBooked")
                    ' This raises the formatted companion as well. Dropping it leaves
                    ' DateBooked_Formatted stale in the UI after an edit.
                    RaisePropertyChanged("DateBooked_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property DateBooked_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("DateBooked", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("DateBooked", "Date Booked")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property DateBooked_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined, ViewOnly and a booking date present give True. A Visible
            ' result gives True even when DateBooked is null, because that branch skips the value
            ' test.
            Select Case UserCodeCheckVisibility("DateBooked")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null DateBooked hides the field in view-only mode.
                            If DateBooked Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property DateBooked_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateBooked")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "FromDate"

    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim Res As String = ""
            ' When UserGetFormattedValue returns True, its text replaces the date entirely. That
            ' call is the only way to get a blank FromDate_Formatted, since the fallback below
            ' always prints a date.
            If UserGetFormattedValue("FromDate", Res) = False Then

                ' FromDate cannot be null, so this branch always formats. With no ItemModel it
                ' formats Date.MinValue, which gives "01-Jan-01" rather than an empty string.
                Res = FromDate.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEvent", "FromDate")>
    Public Property FromDate As Date    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' In a Date property, Return Nothing gives Date.MinValue rather than null.
                ' Visibility and formatting code treat that value as "no date".
                If ItemModel Is Nothing Then Return Nothing
                ' The model's non-nullable date is returned directly. FromDate_Visible and
                ' FromDate_Formatted both read this property, so they see the same value,
                ' including Date.MinValue for a missing model.
                Return ItemModel.FromDate
            End If
        End Get
        Set(value As Date)    'datetime 10
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.FromDate
                If ChangePropertyValue(Of Date)(ItemModel.FromDate, value, "FromDate") Then
                    ' FromDate_Visible also depends on this value in view-only mode, where the
                    ' default date hides it, but that name is not raised here.
                    RaisePropertyChanged("FromDate")
                    ' FromDate_Formatted depends on FromDate and has no change notification of
                    ' its own, so it is raised here.
                    RaisePropertyChanged("FromDate_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("FromDate", Lbl) = False Then

                ' The key and the fallback text "From Date" are looked up each time the label is
                ' read. No result is kept between reads.
                Lbl = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined and ViewOnly with FromDate set to 01-Jan-2000 give True. With
            ' FromDate at the default date they give False. Any other view mode gives True for
            ' both.
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' For a non-nullable Date, "= Nothing" compares against
                            ' Date.MinValue. View-only mode therefore hides FromDate when it
                            ' holds the default date, including when ItemModel is missing and
                            ' the getter returns Date.MinValue.
                            If FromDate = Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FromDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "PupilFirstName"

    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String    'varchar(30)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so in a view-only designer preview
                ' PupilFirstName_Visible shows this column when UserCodeCheckVisibility returns
                ' CodeDefined.
                Return "(PupilFirstName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.PupilFirstName
            End If
        End Get
        Set(value As String)    'varchar(30) 11
            ' Nothing is ignored here as for the other string columns. Use "" to blank the
            ' name.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.PupilFirstName
                If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                    ' PupilFirstName_Visible hides an empty name in view-only mode, but it is not
                    ' raised here. Setting the name to "" does not by itself signal that flag.
                    RaisePropertyChanged("PupilFirstName")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("PupilFirstName", Lbl) = False Then

                ' The fallback "Pupil First Name" is used only when UserGetLabelDsc returns False
                ' and no translation exists for the key "PupilFirstName".
                Lbl = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' Both Nothing and "" count as empty here, so a row with no pupil
                            ' first name shows no field in view-only mode.
                            If PupilFirstName = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilFirstName")
            ' Unlike most tooltips here, an empty user tooltip falls back to a language string
            ' with an empty default. The result is "" when no translation exists.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "")
            ' The tooltip text comes either from UserDefinedToolTip or from the
            ' "PupilFirstName_ToolTip" language string, in that order. Neither result is stored,
            ' so each read repeats both lookups when the first one gives "".
            Return ToolTip

        End Get
    End Property

#End Region

#Region "PupilLastName"

    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String    'varchar(30)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.PupilLastName
            End If
        End Get
        Set(value As String)    'varchar(30) 12
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.PupilLastName
                ' As with the other string columns, a Nothing value never reaches this line. Only
                ' a non-null string, possibly "", can be passed to ChangePropertyValue.
                If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then
                    RaisePropertyChanged("PupilLastName")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("PupilLastName", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' Example in view-only mode under CodeDefined: a name "A" shows the
                            ' column, and "" hides it. A name made only of spaces is not equal to
                            ' "", so it still shows.
                            If PupilLastName = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilLastName")
            ' If there is no user tooltip, a translated tooltip keyed "PupilLastName_ToolTip"
            ' is used, or "" if none exists.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "")
            Return ToolTip

        End Get
    End Property

#End Region

#Region "RowNumber"

    <VSEditor("", "RowNumber")>
    Public Property RowNumber As Integer    'int
        Get
            ' The design-time RowNumber is 1, which is non-zero, so the field stays visible in
            ' view-only previews.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' In an Integer property, Return Nothing gives 0. RowNumber_Visible then hides
                ' the field in view-only mode.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.RowNumber
            End If
        End Get
        Set(value As Integer)    'int 13
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.RowNumber
                ' The row number is compared and stored as a plain Integer. Assigning 0 makes
                ' RowNumber_Visible hide the column in view-only mode, but only RowNumber is
                ' raised here.
                If ChangePropertyValue(Of Integer)(ItemModel.RowNumber, value, "RowNumber") Then
                    RaisePropertyChanged("RowNumber")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property RowNumber_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("RowNumber", Lbl) = False Then

                ' The fallback label for this column is "Row Number", used when neither
                ' UserGetLabelDsc nor the language strings supply text.
                Lbl = XperiosLanguage.GetLanguageString("RowNumber", "Row Number")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property RowNumber_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example under CodeDefined in ViewOnly: RowNumber 3 shows the column and RowNumber 0
            ' hides it. A negative number is not 0, so it also shows.
            Select Case UserCodeCheckVisibility("RowNumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A RowNumber of 0 hides the field in view-only mode, and 0 is
                            ' also what the getter returns without an ItemModel.
                            If RowNumber = 0 Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property RowNumber_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RowNumber")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "SessionFromDate"

    Public ReadOnly Property SessionFromDate_Formatted As String
        Get
            Dim Res As String = ""
            ' UserGetFormattedValue is called with the property name "SessionFromDate". Its text,
            ' when it supplies one, replaces the built-in format for this column only.
            If UserGetFormattedValue("SessionFromDate", Res) = False Then

                ' There is no HasValue guard, because SessionFromDate is non-nullable. A
                ' missing ItemModel yields the Date.MinValue text instead of "".
                Res = SessionFromDate.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEventSession", "SessionFromDate")>
    Public Property SessionFromDate As Date    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                ' When this placeholder parses, it is later than Date.MinValue, so
                ' SessionFromDate_Visible shows the column in a view-only designer preview under
                ' CodeDefined.
                Return CDate("01-Jan-2000")
            Else
                ' The same applies here: with no ItemModel the caller gets Date.MinValue, not
                ' an empty value.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.SessionFromDate
            End If
        End Get
        Set(value As Date)    'datetime 14
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.SessionFromDate
                If ChangePropertyValue(Of Date)(ItemModel.SessionFromDate, value, "SessionFromDate") Then
                    ' SessionFromDate_Visible also depends on whether this value is the default
                    ' date, but only the value and formatted names are raised.
                    RaisePropertyChanged("SessionFromDate")
                    ' Keeps SessionFromDate_Formatted in step with the value.
                    RaisePropertyChanged("SessionFromDate_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property SessionFromDate_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("SessionFromDate", Lbl) = False Then

                ' The label key is "SessionFromDate", while the tooltip below reads the "FromDate"
                ' key. Label and tooltip for this column therefore come from differently named
                ' entries.
                Lbl = XperiosLanguage.GetLanguageString("SessionFromDate", "Session From Date")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property SessionFromDate_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("SessionFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' SessionFromDate is a non-nullable Date, so "= Nothing" means
                            ' Date.MinValue. The default date hides the field in view-only
                            ' mode, and a real date never does.
                            If SessionFromDate = Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property SessionFromDate_ToolTip As String
        Get
            ' This shares the "FromDate" tooltip key with FromDate_ToolTip, so changing that
            ' tooltip changes both.
            Dim ToolTip As String = UserDefinedToolTip("FromDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "SessionNo"

    <VSEditor("tblConsultationEventBooking", "SessionNo")>
    Public Property SessionNo As Integer?    'int
        Get
            ' The design-time placeholder is 1, so SessionNo_Visible shows the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Here Nothing is a null Integer?, not 0. Under the rule in SessionNo_Visible, a
                ' row with no model therefore stays visible in view-only mode, unlike RowNumber
                ' and TimeslotDuration, which read 0 and hide.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.SessionNo Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.SessionNo
                End If
            End If
        End Get
        Set(value As Integer?)    'int 15
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.SessionNo
                ' Only SessionNo is raised. There is no formatted companion, and
                ' SessionNo_Visible, which depends on the value being 0, is not raised.
                If ChangePropertyValue(Of Integer?)(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("SessionNo", Lbl) = False Then

                ' The fallback label text is "Session No", used when UserGetLabelDsc returns False
                ' and no translation exists for "SessionNo".
                Lbl = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example under CodeDefined in ViewOnly: SessionNo 2 gives True, SessionNo 0 gives
            ' False, and a null SessionNo gives True. In any other view mode all three give True.
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' SessionNo is nullable, so when it is Nothing the test "SessionNo
                            ' = 0" yields Nothing, and If treats that as false. A null
                            ' SessionNo therefore stays visible in view-only mode, and only an
                            ' explicit 0 hides it.
                            If SessionNo = 0 Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SessionNo")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "SessionToDate"

    Public ReadOnly Property SessionToDate_Formatted As String
        Get
            Dim Res As String = ""
            ' When UserGetFormattedValue returns False, the fallback text always holds a date,
            ' because SessionToDate cannot be null.
            If UserGetFormattedValue("SessionToDate", Res) = False Then

                ' As with SessionFromDate, this always formats. The default date shows as
                ' "01-Jan-01" in an English UI culture.
                Res = SessionToDate.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEventSession", "SessionToDate")>
    Public Property SessionToDate As Date    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.SessionToDate
            End If
        End Get
        Set(value As Date)    'datetime 16
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.SessionToDate
                If ChangePropertyValue(Of Date)(ItemModel.SessionToDate, value, "SessionToDate") Then
                    ' SessionToDate_Visible reads this value in view-only mode, but only the value
                    ' and formatted names are raised when it changes.
                    RaisePropertyChanged("SessionToDate")
                    ' Keeps SessionToDate_Formatted in step with the value.
                    RaisePropertyChanged("SessionToDate_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property SessionToDate_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("SessionToDate", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("SessionToDate", "Session To Date")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property SessionToDate_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined and ViewOnly with SessionToDate set to 01-Jan-2000 give True.
            ' The default date gives False. A Visible result gives True even for the default date.
            Select Case UserCodeCheckVisibility("SessionToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' This is the same Date.MinValue test as for SessionFromDate. A
                            ' row with no ItemModel hides SessionToDate in view-only mode.
                            If SessionToDate = Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property SessionToDate_ToolTip As String
        Get
            ' This shares the "ToDate" tooltip key with ToDate_ToolTip.
            Dim ToolTip As String = UserDefinedToolTip("ToDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "StartDateTime"

    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim Res As String = ""
            If UserGetFormattedValue("StartDateTime", Res) = False Then

                ' If StartDateTime has no value, the formatted text is "" rather than a
                ' placeholder date.
                If StartDateTime.HasValue Then

                    ' Although the column holds a date and time, the format has no hour or minute
                    ' fields. In an English UI culture, any time on 01-Jan-2000 yields the same
                    ' text, "01-Jan-00".
                    Res = StartDateTime.Value.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

                End If

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date?    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing model and a null model value both return Nothing.
                ' StartDateTime_Formatted then gives "" and StartDateTime_Visible hides the column
                ' in view-only mode.
                If ItemModel Is Nothing Then Return Nothing
                If ItemModel.StartDateTime Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.StartDateTime
                End If
            End If
        End Get
        Set(value As Date?)    'datetime 17
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.StartDateTime
                If ChangePropertyValue(Of Date?)(ItemModel.StartDateTime, value, "StartDateTime") Then
                    ' StartDateTime_Visible tests this value for null in view-only mode, but only
                    ' the value and formatted names are raised here.
                    RaisePropertyChanged("StartDateTime")
                    ' Keeps StartDateTime_Formatted in step with the value.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("StartDateTime", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined in ViewOnly with a start value present gives True, and a null
            ' start value gives False. Hidden gives False in every mode, whatever the value.
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' A null StartDateTime hides the field in view-only mode.
                            If StartDateTime Is Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StartDateTime")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "TeacherFirstName"

    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String    'varchar(30)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time text is "(FirstName Value)", not the property name, so a
                ' designer preview shows that text in this column. Being non-empty, it keeps the
                ' column visible in view-only previews.
                Return "(FirstName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.TeacherFirstName
            End If
        End Get
        Set(value As String)    'varchar(30) 18
            ' A Nothing assignment returns before the model is checked, so the teacher's first
            ' name cannot be set to null through this property. Only a string, possibly "", is
            ' passed on.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TeacherFirstName
                If ChangePropertyValue(Of String)(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
                    RaisePropertyChanged("TeacherFirstName")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("TeacherFirstName", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' Example in ViewOnly under CodeDefined: a non-empty first name shows
                            ' the column. "" or Nothing, including the Nothing returned for a
                            ' missing model, hides it.
                            If TeacherFirstName = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            ' The tooltip key is "FirstName", not the property name.
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "TeacherID"

    <VSEditor("tblDiary", "TeacherID")>
    Public Property TeacherID As Guid    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.TeacherID
            End If
        End Get
        Set(value As Guid)    'uniqueidentifier 19
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TeacherID
                ' The parameter is a non-nullable Guid, so assigning Nothing from VB code passes
                ' the default Guid here rather than a null.
                If ChangePropertyValue(Of Guid)(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("TeacherID", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Only UserCodeCheckVisibility can hide this column. Hidden, or any enum value not
            ' handled here, gives False, and Visible or CodeDefined gives True.
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        ' TeacherID is always visible under CodeDefined. There is no view-only
                        ' test for Guid.Empty.
                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' The tooltip key is "Owner", not "TeacherID".
            Dim ToolTip As String = UserDefinedToolTip("Owner")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "TeacherLastName"

    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String    'varchar(30)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time text is "(LastName Value)", which is non-empty, so the column
                ' shows in a view-only designer preview under CodeDefined.
                Return "(LastName Value)"
            Else
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.TeacherLastName
            End If
        End Get
        Set(value As String)    'varchar(30) 20
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TeacherLastName
                If ChangePropertyValue(Of String)(ItemModel.TeacherLastName, value, "TeacherLastName") Then
                    ' TeacherLastName_Visible hides an empty name in view-only mode, but only
                    ' TeacherLastName is raised when the value changes.
                    RaisePropertyChanged("TeacherLastName")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("TeacherLastName", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' The comparison with "" also matches Nothing, so a row with no model
                            ' hides this column in view-only mode, just as an empty name does.
                            If TeacherLastName = "" Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            ' The tooltip key is "LastName", not the property name.
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "TimeslotDuration"

    <VSEditor("tblConsultationEvent", "TimeslotDuration")>
    Public Property TimeslotDuration As Integer    'int
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value 1 is non-zero, so TimeslotDuration_Visible shows the
                ' column in a view-only designer preview under CodeDefined.
                Return 1
            Else
                ' Returns 0 when there is no ItemModel, and TimeslotDuration_Visible treats 0
                ' as empty.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.TimeslotDuration
            End If
        End Get
        Set(value As Integer)    'int 21
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TimeslotDuration
                If ChangePropertyValue(Of Integer)(ItemModel.TimeslotDuration, value, "TimeslotDuration") Then
                    ' Only TimeslotDuration is raised. Assigning 0 hides the column in view-only
                    ' mode, yet TimeslotDuration_Visible is not raised here.
                    RaisePropertyChanged("TimeslotDuration")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TimeslotDuration_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("TimeslotDuration", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("TimeslotDuration", "Timeslot Duration")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property TimeslotDuration_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Example: CodeDefined in ViewOnly with TimeslotDuration 15 gives True, and 0 gives
            ' False. A negative duration is not 0, so it gives True.
            Select Case UserCodeCheckVisibility("TimeslotDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' On an Integer, "= Nothing" is the same as "= 0". A zero duration
                            ' hides the field in view-only mode, just as a missing ItemModel
                            ' does.
                            If TimeslotDuration = Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property TimeslotDuration_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TimeslotDuration")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "ToDate"

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim Res As String = ""
            ' UserGetFormattedValue is called with "ToDate", and its text wins over the built-in
            ' format whenever it returns True.
            If UserGetFormattedValue("ToDate", Res) = False Then

                ' ToDate is non-nullable, so a formatted string is always produced. Blank text
                ' can come only from UserGetFormattedValue.
                Res = ToDate.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)

            End If

            Return Res
        End Get

    End Property

    <VSEditor("tblConsultationEvent", "ToDate")>
    Public Property ToDate As Date    'datetime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing model gives Date.MinValue. ToDate_Formatted then prints that default
                ' date as text, while ToDate_Visible hides the column in view-only mode.
                If ItemModel Is Nothing Then Return Nothing
                Return ItemModel.ToDate
            End If
        End Get
        Set(value As Date)    'datetime 22
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.ToDate
                If ChangePropertyValue(Of Date)(ItemModel.ToDate, value, "ToDate") Then
                    ' ToDate_Visible also depends on whether this value is the default date, but
                    ' only the value and formatted names are raised.
                    RaisePropertyChanged("ToDate")
                    ' Keeps ToDate_Formatted in step with the value.
                    RaisePropertyChanged("ToDate_Formatted")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ToDate", Lbl) = False Then

                ' The fallback label text is "To Date", used only when UserGetLabelDsc returns
                ' False and no translation exists for the key "ToDate".
                Lbl = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get

            Dim Visibility As Boolean

            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewOnly
                            ' ToDate is hidden in view-only mode only when it equals
                            ' Date.MinValue, which is also the value returned when ItemModel
                            ' is Nothing.
                            If ToDate = Nothing Then Visibility = False Else Visibility = True

                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ToDate")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#Region "TuitionApplicant"

    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid    'uniqueidentifier
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then Return Nothing
                ' With no model this getter returned the default Guid above. Here the model's key
                ' is passed through as is, since the type has no null state.
                Return ItemModel.TuitionApplicant
            End If
        End Get
        Set(value As Guid)    'uniqueidentifier 23
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TuitionApplicant
                If ChangePropertyValue(Of Guid)(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    ' Only TuitionApplicant is raised. Its visibility does not depend on the
                    ' value, and no other companion in this class reads it.
                    RaisePropertyChanged("TuitionApplicant")
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String

        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("TuitionApplicant", Lbl) = False Then

                Lbl = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If

            Return Lbl
        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get

            Dim Visibility As Boolean

            ' Only UserCodeCheckVisibility decides this flag. Hidden, or an enum value not handled
            ' here, gives False, and every other result gives True.
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Visibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Visibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
                    Select Case ViewMode
                        ' TuitionApplicant is always visible under CodeDefined, whatever the
                        ' view mode.
                        Case Else : Visibility = True

                    End Select
                Case Else : Visibility = False

            End Select

            Return Visibility

        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTip = "" Then ToolTip = ""
            Return ToolTip

        End Get
    End Property

#End Region

#End Region

#Region "Parent View Models"



#End Region

End Class
