' Exposes the fields of a group member record to data-bound views as nullable GUID references, an
' approval date and two decimal amounts, each with companion label, checkbox, visibility and
' tooltip properties. Every getter reads from ItemModel when it is loaded, otherwise from
' LKGroupMemberViewModel, and returns fixed values in design mode. Every setter writes only into
' ItemModel and then flags the model, the view model and, when attached, the parent collection as
' modified before reporting the old value through PropertyModified. The companion properties are
' derived from the main value and from user hooks, so each setter raises change notifications for
' whichever of them depend on it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading

Partial Public Class GroupMemberViewModel

#Region "Properties"

#Region "Audition Applicant"

    ''' <summary>
    ''' Reads come from one of three sources in priority order: the designer value, the loaded
    ''' ItemModel, then the lookup view model. Writes need ItemModel to be present.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid?
        Get
            Dim currentValue As Guid?
            ' In design mode the getter returns at once, so neither ItemModel nor the lookup view
            ' model is ever touched while a designer renders the view.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = ItemModel.AuditionApplicant
                Else
                    ' With no ItemModel the value is read by name from the lookup view model, so
                    ' the string must match that model's field name. If neither source exists the
                    ' result is Nothing.
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Guid?)("AuditionApplicant")
                    Else
                        currentValue = Nothing
                    End If
                End If
                Return currentValue
            End If
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid?
            ' Without an ItemModel the setter does nothing at all: no notification, no modified
            ' flag and no PropertyModified call, even when the getter is reading through
            ' LKGroupMemberViewModel.
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.AuditionApplicant
                ' ChangePropertyValue is given the model field, the new value and the property
                ' name. Notifications are raised only when it returns True, so bound controls
                ' refresh only when it reports a change.
                If ChangePropertyValue(ItemModel.AuditionApplicant, value, NameOf(AuditionApplicant)) = True Then
                    RaisePropertyChanged(NameOf(AuditionApplicant))
                    'Raise changed events for Reference or LK view models
                    RaisePropertyChanged(NameOf(AuditionApplicant_Visible))
                    ' This is raised by literal name rather than NameOf, so renaming the bound
                    ' lookup property will not produce a compile error here and the view will
                    ' silently stop refreshing.
                    RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                End If
                ' The steps from here on run whether or not ChangePropertyValue reported a change,
                ' so assigning the current value again still marks the record and its collection
                ' as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is used only while Attached is True; a detached item marks only
                ' itself.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' oldValue was read before ChangePropertyValue ran, so PropertyModified receives
                ' the previous value rather than the new one.
                PropertyModified(Of Guid?)(NameOf(AuditionApplicant), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The user hook UserGetLabelDsc gets the first chance to supply the caption. Only when it
    ''' returns False is the caption looked up in the language table under the property name, with
    ''' the English text as the default.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim userLabel As String = ""
            If UserGetLabelDsc(NameOf(AuditionApplicant), userLabel) = False Then
                userLabel = XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant), "Audition Applicant")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' The checkbox has no state of its own. It is True exactly when AuditionApplicant holds a
    ''' value, so any change to the underlying value changes what the checkbox shows.
    ''' </summary>
    Public Property AuditionApplicant_IsChecked As Boolean
        Get
            Return AuditionApplicant.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuditionApplicant.HasValue 'Get the old value for PropertModified update mechanics
            'When setting AuditionApplicant_IsChecked = False then basically clear the value for AuditionApplicant
            'When setting AuditionApplicant_IsChecked = True then don't change the value for AuditionApplicant
            If value = False Then
                ' Clearing goes through the AuditionApplicant setter, so that setter's own
                ' notifications and modified flags also fire. When ItemModel is missing, nothing
                ' is cleared.
                AuditionApplicant = Nothing
            End If
            ' For example, if the value is Nothing and True is assigned, nothing is stored and the
            ' getter keeps returning False. The notification still fires, so a bound checkbox
            ' snaps back to unchecked.
            RaisePropertyChanged(NameOf(AuditionApplicant_IsChecked))
            'Raise changed events for Reference or LK view models
            RaisePropertyChanged(NameOf(AuditionApplicant_Visible))
            ' oldValue is the HasValue state captured before the clear, so PropertyModified sees
            ' the transition from True to False when a value is removed.
            PropertyModified(Of Boolean)(NameOf(AuditionApplicant_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user hook decides visibility first. Only the Auto result lets the field's own contents
    ''' decide.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            ' An explicit False or True from UserCodeCheckVisibility overrides everything else.
            ' Any value other than the three handled here hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In View mode an empty field is hidden so read-only screens skip blank rows.
                    ' In any other mode the field is always shown so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip; there is no language-table fallback as there
    ''' is for the label.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(AuditionApplicant))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property

#End Region

#Region "Audition Approved Date"

    ''' <summary>
    ''' The user hook UserGetFormattedValue may supply the display text. Otherwise the date is
    ''' formatted here, and an empty date gives an empty string.
    ''' </summary>
    Public ReadOnly Property AuditionApprovedDate_Formatted As String
        Get
            Dim prevFormat As String = ""
            If UserGetFormattedValue(NameOf(AuditionApprovedDate), prevFormat) = False Then
                If AuditionApprovedDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year. Because CurrentUICulture is passed as the provider, the
                    ' month abbreviation follows the UI language rather than the formatting
                    ' culture.
                    prevFormat = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApprovedDate)
                End If
            End If
            Return prevFormat
        End Get
    End Property

    ''' <summary>
    ''' This property follows the same read and write path as AuditionApplicant. The difference is
    ''' that a change also refreshes the formatted text, because AuditionApprovedDate_Formatted is
    ''' derived from this value.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public Property AuditionApprovedDate As Date?
        Get
            Dim currentValue As Date?
            If Bootstrapper.IsDesignMode = True Then
                ' CDate converts the string using the current culture. The design-mode value is
                ' therefore built at run time rather than being a constant.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = ItemModel.AuditionApprovedDate
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Date?)("AuditionApprovedDate")
                    Else
                        currentValue = Nothing
                    End If
                End If
                Return currentValue
            End If
        End Get
        Set(value As Date?)
            Dim oldValue As Date?
            If ItemModel IsNot Nothing Then
                oldValue = ItemModel.AuditionApprovedDate
                If ChangePropertyValue(ItemModel.AuditionApprovedDate, value, NameOf(AuditionApprovedDate)) = True Then
                    RaisePropertyChanged(NameOf(AuditionApprovedDate))
                    ' AuditionApprovedDate_Formatted has no setter, so this notification is the
                    ' only way a bound text display learns that it must re-read the date.
                    RaisePropertyChanged(NameOf(AuditionApprovedDate_Formatted))
                    RaisePropertyChanged(NameOf(AuditionApprovedDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Date?)(NameOf(AuditionApprovedDate), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionApprovedDate_Label As String
        Get
            Dim userLabel As String = ""
            If UserGetLabelDsc(NameOf(AuditionApprovedDate), userLabel) = False Then
                userLabel = XperiosLanguage.GetLanguageString(NameOf(AuditionApprovedDate), "Audition Approved Date")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' This checkbox is likewise derived from HasValue. Unlike the GUID checkboxes, setting it to
    ''' True also writes a value.
    ''' </summary>
    Public Property AuditionApprovedDate_IsChecked As Boolean
        Get
            Return AuditionApprovedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AuditionApprovedDate.HasValue 'Get the old value for PropertModified update mechanics
            'When setting AuditionApprovedDate_IsChecked = False then basically clear the value for AuditionApprovedDate
            'When setting AuditionApprovedDate_IsChecked = True then set AuditionApprovedDate to today
            If value = False Then
                AuditionApprovedDate = Nothing
            Else
                ' Today carries the current date with a midnight time. Any date already stored is
                ' overwritten, including one that was already present when the box was ticked
                ' again.
                AuditionApprovedDate = Today
            End If
            RaisePropertyChanged(NameOf(AuditionApprovedDate_IsChecked))
            RaisePropertyChanged(NameOf(AuditionApprovedDate_Visible))
            ' This runs even when ItemModel is missing and the assignments above had no effect, so
            ' PropertyModified can report a change to the checkbox while the date itself stays
            ' unchanged.
            PropertyModified(Of Boolean)(NameOf(AuditionApprovedDate_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApprovedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApprovedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApprovedDate_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(AuditionApprovedDate))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property

#End Region

#Region "Group Member Booker"

    ''' <summary>
    ''' This overrides a base class member and reads the field through a PupilActivityModel cast. An
    ''' ItemModel of any other type throws InvalidCastException on both get and set.
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public Overrides Property Booker As Guid?
        Get
            Dim currentValue As Guid?
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' The getter casts with CType and the setter with DirectCast. For a reference
                    ' type with no user-defined conversion both perform the same checked cast.
                    currentValue = CType(ItemModel, PupilActivityModel).Booker
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Guid?)("Booker")
                    Else
                        currentValue = Nothing
                    End If
                End If
                Return currentValue
            End If
        End Get
        Set(value As Guid?)
            ' oldValue is initialised to Nothing, but it is only passed on inside the ItemModel
            ' branch, where it is always overwritten first.
            Dim oldValue As Guid? = Nothing
            If ItemModel IsNot Nothing Then
                oldValue = DirectCast(ItemModel, PupilActivityModel).Booker
                ' The field is reached through a cast expression on each use, so the same
                ' PupilActivityModel instance is read for oldValue and then handed to
                ' ChangePropertyValue.
                If ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Booker, value, NameOf(Booker)) = True Then
                    RaisePropertyChanged(NameOf(Booker))
                    'Raise changed events for Reference or LK view models
                    RaisePropertyChanged(NameOf(Booker_Visible))
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Booker), oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim userLabel As String = ""
            If UserGetLabelDsc(NameOf(Booker), userLabel) = False Then
                userLabel = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' This checkbox follows the AuditionApplicant pattern. True never assigns a Booker, so ticking
    ''' an empty box leaves it unchecked.
    ''' </summary>
    Public Overrides Property Booker_IsChecked As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Booker.HasValue 'Get the old value for PropertModified update mechanics
            'When setting Booker_IsChecked = False then basically clear the value for Booker
            'When setting Booker_IsChecked = True then don't change the value for Booker
            If value = False Then
                ' Clearing through the Booker setter lets that setter raise Booker, Booker_Visible
                ' and the lookup notification as well.
                Booker = Nothing
            End If
            RaisePropertyChanged(NameOf(Booker_IsChecked))
            'Raise changed events for Reference or LK view models
            RaisePropertyChanged(NameOf(Booker_Visible))
            PropertyModified(Of Boolean)(NameOf(Booker_IsChecked), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The visibility rule is the same as for the other GUID fields: a user override first, then in
    ''' Auto mode the field is hidden only when it is empty in View mode.
    ''' </summary>
    Public Overrides ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Booker Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Booker))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property

#End Region

#Region "Bursary 1"

    ''' <summary>
    ''' This property is the first of two bursary reference slots that share one lookup list,
    ''' AvailableBursaryLK. Its get and set paths mirror Booker.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public Overrides Property Bursary1 As Guid?
        Get
            Dim currentValue As Guid?
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = CType(ItemModel, PupilActivityModel).Bursary1
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Guid?)("Bursary1")
                    Else
                        currentValue = Nothing
                    End If
                End If
                Return currentValue
            End If
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = Nothing
            If ItemModel IsNot Nothing Then
                oldValue = DirectCast(ItemModel, PupilActivityModel).Bursary1
                If ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Bursary1, value, NameOf(Bursary1)) = True Then
                    RaisePropertyChanged(NameOf(Bursary1))
                    'Raise changed events for Reference or LK view models
                    RaisePropertyChanged(NameOf(Bursary1_Visible))
                    RaisePropertyChanged("Bursary1_Bursary1LK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Bursary1), oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            Dim userLabel As String = ""
            If UserGetLabelDsc(NameOf(Bursary1), userLabel) = False Then
                userLabel = XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' Ticking the box selects a bursary through the lookup property instead of leaving the value
    ''' empty, so the checkbox can become checked without a separate pick.
    ''' </summary>
    Public Overrides Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Bursary1.HasValue 'Get the old value for PropertModified update mechanics
            'When setting Bursary1_IsChecked = False then basically clear the value for Bursary1
            'When setting Bursary1_IsChecked = True and Bursary1 is currently Nothing then default to the first available case found in AvailableBursaryLK
            If value = False Then
                Bursary1 = Nothing
            Else
                ' With an empty bursary list the user is shown a message and nothing is assigned.
                ' The checkbox therefore stays in its previous state, which is unchecked if
                ' Bursary1 was empty.
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Whenever the list has entries, the first one is assigned when True is set,
                    ' and this happens even if Bursary1 already held a different bursary. For
                    ' example, with three bursaries available, ticking the box always picks index
                    ' 0.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged(NameOf(Bursary1_BursaryLK))
                End If
            End If
            ' These notifications run after both branches, including the empty-list branch, so a
            ' bound checkbox re-reads HasValue and shows the real state.
            RaisePropertyChanged(NameOf(Bursary1_IsChecked))
            'Raise changed events for Reference or LK view models
            RaisePropertyChanged(NameOf(Bursary1_Visible))
            PropertyModified(Of Boolean)(NameOf(Bursary1_IsChecked), oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Bursary1))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property

#End Region

#Region "Bursary1_Amt"

    ''' <summary>
    ''' The amount always has a value, so without a user-supplied format it is rendered as currency.
    ''' For example, 0 is shown as a zero currency amount rather than as blank.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim prevFormat As String = ""
            If UserGetFormattedValue(NameOf(Bursary1Amt), prevFormat) = False Then
                ' String.Format without a provider uses the thread's CurrentCulture, so the
                ' currency symbol and separators can differ from the UI culture used for the date
                ' text above.
                prevFormat = String.Format("{0:c}", Bursary1Amt)
            End If
            Return prevFormat
        End Get
    End Property

    ''' <summary>
    ''' The amount is a non-nullable Decimal, so there is no checkbox for it, and zero takes the
    ''' place of empty in the visibility rule below.
    ''' </summary>
    Public Overrides Property Bursary1Amt As Decimal
        Get
            Dim currentValue As Decimal
            If Bootstrapper.IsDesignMode = True Then
                ' Unlike the other getters, the design-mode branch assigns currentValue and falls
                ' through to the single Return at the end.
                currentValue = 1D
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = CType(ItemModel, PupilActivityModel).Bursary1Amt
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Decimal)("Bursary1Amt")
                    Else
                        ' Assigning Nothing to a Decimal yields 0, so a member with neither
                        ' ItemModel nor lookup view model reports an amount of zero.
                        currentValue = Nothing
                    End If
                End If
            End If
            Return currentValue
        End Get
        Set(value As Decimal)
            ' oldval starts at 0 and is replaced by the model value before it is used, so
            ' PropertyModified always receives the amount held before the change.
            Dim oldval As Decimal = Nothing
            If ItemModel IsNot Nothing Then
                oldval = DirectCast(ItemModel, PupilActivityModel).Bursary1Amt
                ' A change refreshes both the amount and its formatted text, because
                ' Bursary1Amt_Formatted is derived from this value and cannot be set directly.
                If ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Bursary1Amt, value, NameOf(Bursary1Amt)) = True Then
                    RaisePropertyChanged(NameOf(Bursary1Amt))
                    RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(Bursary1Amt), oldval, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback caption is joined to the amount field's name as written. A translation entry
    ''' keyed on Bursary1Amt replaces it.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Bursary1Amt), str) = False Then
                str = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1Amt")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' This uses the same rules as the GUID fields, with the Auto case tested first. The emptiness
    ''' test becomes a comparison with zero.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Decimal to Nothing means comparing to 0. In Auto and View
                        ' mode an amount of 0 hides the field, while 25.50 or a negative amount
                        ' shows it.
                        If Bursary1Amt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' As with the other tooltips, only the user hook supplies text; an empty result leaves the
    ''' control with no tooltip text.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property
#End Region

#Region "Bursary 2"

    ''' <summary>
    ''' This is the second bursary slot. It reads and writes its own Bursary2 field but draws on the
    ''' same AvailableBursaryLK list as Bursary1.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public Overrides Property Bursary2 As Guid?
        Get
            Dim currentValue As Guid?
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = CType(ItemModel, PupilActivityModel).Bursary2
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Guid?)("Bursary2")
                    Else
                        currentValue = Nothing
                    End If
                End If
                Return currentValue
            End If
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid? = Nothing
            If ItemModel IsNot Nothing Then
                oldValue = DirectCast(ItemModel, PupilActivityModel).Bursary2
                If ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Bursary2, value, NameOf(Bursary2)) = True Then
                    RaisePropertyChanged(NameOf(Bursary2))
                    'Raise changed events for Reference or LK view models
                    RaisePropertyChanged(NameOf(Bursary2_Visible))
                    RaisePropertyChanged("Bursary2_Bursary2LK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Bursary2), oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            Dim userLabel As String = ""
            If UserGetLabelDsc(NameOf(Bursary2), userLabel) = False Then
                userLabel = XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            End If
            Return userLabel
        End Get
    End Property

    ''' <summary>
    ''' Ticking this box behaves exactly like Bursary1_IsChecked, including the message when no
    ''' bursaries exist.
    ''' </summary>
    Public Overrides Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Bursary2.HasValue 'Get the old value for PropertModified update mechanics
            'When setting Bursary2_IsChecked = False then basically clear the value for Bursary2
            'When setting Bursary2_IsChecked = True and Bursary2 is currently Nothing then default to the first available case found in AvailableBursaryLK
            If value = False Then
                Bursary2 = Nothing
            Else
                ' Both slots default to index 0 of the shared list, so ticking both boxes assigns
                ' the same first bursary to Bursary1 and Bursary2 until the user changes one of
                ' them.
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first entry goes to Bursary2_BursaryLK, not to Bursary1_BursaryLK, so
                    ' each checkbox only changes its own slot.
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged(NameOf(Bursary2_BursaryLK))
                End If
            End If
            ' As with the first slot, these notifications fire even when no bursary was assigned,
            ' so the checkbox display is re-read from Bursary2.HasValue.
            RaisePropertyChanged(NameOf(Bursary2_IsChecked))
            'Raise changed events for Reference or LK view models
            RaisePropertyChanged(NameOf(Bursary2_Visible))
            PropertyModified(Of Boolean)(NameOf(Bursary2_IsChecked), oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Bursary2))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property

#End Region

#Region "Bursary2_Amt"

    ''' <summary>
    ''' This text is built the same way as Bursary1Amt_Formatted: a user format first, otherwise
    ''' culture-dependent currency text.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim prevFormat As String = ""
            If UserGetFormattedValue(NameOf(Bursary2Amt), prevFormat) = False Then
                prevFormat = String.Format("{0:c}", Bursary2Amt)
            End If
            Return prevFormat
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes mirror Bursary1Amt. With no source available the amount is 0, and in design
    ''' mode it is 1.
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal
        Get
            Dim currentValue As Decimal
            If Bootstrapper.IsDesignMode = True Then
                currentValue = 1D
            Else
                If ItemModel IsNot Nothing Then
                    currentValue = CType(ItemModel, PupilActivityModel).Bursary2Amt
                Else
                    If LKGroupMemberViewModel IsNot Nothing Then
                        currentValue = LKGroupMemberViewModel.GetValue(Of Decimal)("Bursary2Amt")
                    Else
                        currentValue = Nothing
                    End If
                End If
            End If
            Return currentValue
        End Get
        Set(value As Decimal)
            Dim oldval As Decimal = Nothing
            If ItemModel IsNot Nothing Then
                oldval = DirectCast(ItemModel, PupilActivityModel).Bursary2Amt
                ' Notifications here cover the amount and its formatted text. The modified flags
                ' that follow are set even when the amount is unchanged.
                If ChangePropertyValue(DirectCast(ItemModel, PupilActivityModel).Bursary2Amt, value, NameOf(Bursary2Amt)) = True Then
                    RaisePropertyChanged(NameOf(Bursary2Amt))
                    RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(Bursary2Amt), oldval, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc(NameOf(Bursary2Amt), str) = False Then
                str = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt), "Bursary 2Amt")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In Auto and View mode a zero amount hides the field, exactly as for Bursary1Amt. Explicit
    ''' hook results and other modes behave the same as on the other fields.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Bursary2Amt = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip comes only from UserDefinedToolTip, with no language-table fallback.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            If userToolTip = "" Then
                userToolTip = ""
            End If
            Return userToolTip
        End Get
    End Property
#End Region

#End Region

End Class
