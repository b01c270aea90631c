' Exposes one partial slice of a pupil view model as bindable fields: the Disability2 tooltip, six
' optional Guid slots (Disability3 to Disability8), a disability note, DOB and a doctor's address.
' Each field comes with companion properties for its label, tooltip and visibility, and the
' nullable ones also get an _IsChecked flag for a checkbox. Reads use a fixed order: a designer
' placeholder first, then the loaded ItemModel, then LKPupilViewModel, and otherwise Nothing.
' Writes only reach ItemModel; a setter calls ChangePropertyValue, raises notifications for the
' field and the companions derived from it, then reports the edit through PropertyModified with
' the value held before the change. Labels and tooltips prefer user overrides over the runtime
' language lookup, and visibility prefers a user-code decision over the current ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel


Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel, IPupilActivityParentViewModel

#Region "Fields"

#End Region

#Region "Constructor"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Tooltip resolution that every _ToolTip property below repeats: a user-defined tooltip for
    ''' the column name wins, and only when none comes back is the runtime language string looked up
    ''' by the key "&lt;Column&gt;_ToolTip", with the English text as its default.
    ''' </summary>
    Public ReadOnly Property Disability2_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability2")
            ' VB string equality treats Nothing and "" alike, so a missing override and an empty
            ' one both fall through to the language lookup.
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability2_ToolTip", "Enter Disability 2")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' The attribute binds this property to the "Disability3" column of "tblPupil"; the slots 4 to
    ''' 8 and the other fields below carry the same kind of attribute with their own column names.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public Property Disability3 As Guid?
        Get
            ' Select Case True tests each Case in order and takes the first that is true. Design
            ' mode therefore beats a loaded model, and ItemModel beats LKPupilViewModel even when
            ' both are set.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    ' Placeholder for the designer so bound controls see a non-null Guid;
                    ' Guid.Parse throws on malformed text, so the literal must stay a well-formed
                    ' Guid.
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    ' An unset model value passes through as Nothing, so _IsChecked and _Visible
                    ' both see HasValue = False.
                    If ItemModel.Disability3.HasValue Then
                        Return ItemModel.Disability3
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    ' Fallback read by column name through the generic GetValue; the string key
                    ' must match the column name exactly or the lookup will not find the value.
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability3")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' Writes need a loaded ItemModel. When only LKPupilViewModel is present, the
            ' assignment is dropped with no notification and no PropertyModified call.
            If Me.ItemModel IsNot Nothing Then
                ' The pre-edit value is captured before ChangePropertyValue receives the model
                ' property and may update it, so this is the only point where the old value for
                ' PropertyModified is still available.
                Dim originalValue As Guid? = ItemModel.Disability3
                ' Notifications are raised only when ChangePropertyValue returns True. _Visible is
                ' re-raised because in View mode it depends on HasValue, and the lookup companion
                ' is re-raised because it is derived from this slot.
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability3, value, "Disability3") Then
                    RaisePropertyChanged("Disability3")
                    RaisePropertyChanged("Disability3_Visible")
                    RaisePropertyChanged("Disability3_Disability3LK")
                End If
                ' PropertyModified sits outside the If, so it runs on every write that reaches a
                ' loaded model, including writes that change nothing.
                PropertyModified("Disability3", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability3_Label() As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc returns its result through the second argument and returns True when
            ' a user-defined label exists; only on False is the language lookup used, with
            ' "Disability 3" as its default.
            If UserGetLabelDsc("Disability3", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the slot: checked exactly when Disability3 holds a value.
    ''' </summary>
    Public Property Disability3_IsChecked As Boolean
        Get
            Return Me.Disability3.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is recorded before any branch runs, so PropertyModified receives
            ' the state as it was when the checkbox was clicked.
            Dim originalValue As Boolean = Me.Disability3.HasValue
            If value Then
                ' Checking with an empty AvailableDisabilityLK shows a message titled "Select "
                ' plus the label and assigns nothing, so the getter still returns False. The
                ' unconditional notification below then lets a bound checkbox snap back to
                ' unchecked.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability3_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' The first available lookup entry becomes the default choice, assigned
                    ' through Disability3_DisabilityLK rather than Disability3 directly.
                    Disability3_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability3_DisabilityLK")
                End If
            Else
                ' Clearing goes through the Disability3 setter, so its own notifications and
                ' PropertyModified("Disability3") fire before the _IsChecked ones below.
                Me.Disability3 = Nothing
            End If
            ' Raised on every path, including the empty-list path where nothing changed, so a
            ' bound control re-reads the real state.
            RaisePropertyChanged("Disability3_IsChecked")
            RaisePropertyChanged("Disability3_Visible")
            PropertyModified("Disability3_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability3_Visible As Boolean
        Get
            ' Visibility precedence shared by every _Visible property: user code can force Hide or
            ' Show; Notspecified falls back to ViewMode, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty slot is hidden; in every other mode it is shown
                    ' whatever its value. For example, View with Disability3 = Nothing gives
                    ' False, while any other mode with Nothing gives True.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If Me.Disability3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language lookup as the other tooltips, with the key "Disability3_ToolTip"
    ''' and the default "Enter Disability 3".
    ''' </summary>
    Public ReadOnly Property Disability3_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability3")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability3_ToolTip", "Enter Disability 3")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Disability4 through Disability8 repeat the Disability3 pattern with only the column name and
    ''' number changed. A change to the pattern has to be made in each copy, including every string
    ''' key passed to ChangePropertyValue, RaisePropertyChanged, PropertyModified and GetValue.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public Property Disability4 As Guid?
        Get
            ' Same read order as Disability3: designer placeholder, then ItemModel, then the
            ' LKPupilViewModel lookup by the "Disability4" key, then Nothing.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.Disability4.HasValue Then
                        Return ItemModel.Disability4
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability4")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' As with Disability3, nothing is written, raised or recorded unless ItemModel is
            ' loaded.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Disability4
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability4, value, "Disability4") Then
                    RaisePropertyChanged("Disability4")
                    RaisePropertyChanged("Disability4_Visible")
                    RaisePropertyChanged("Disability4_Disability4LK")
                End If
                ' Called even when ChangePropertyValue reported no change.
                PropertyModified("Disability4", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability4_Label() As String
        Get
            Dim s As String = ""
            ' A user label for "Disability4" takes priority; otherwise the language string with
            ' default "Disability 4".
            If UserGetLabelDsc("Disability4", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when Disability4 holds a value.
    ''' </summary>
    Public Property Disability4_IsChecked As Boolean
        Get
            Return Me.Disability4.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.Disability4.HasValue
            If value Then
                ' An empty AvailableDisabilityLK leaves Disability4 unset and only shows the
                ' message, so the checkbox reads False again after the notification below.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability4_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' Each slot from 3 to 8 defaults to AvailableDisabilityLK(0) when checked, so
                    ' several slots checked in a row all start on the same entry.
                    Disability4_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability4_DisabilityLK")
                End If
            Else
                ' Unchecking clears through the Disability4 setter and so also records
                ' PropertyModified("Disability4").
                Me.Disability4 = Nothing
            End If
            RaisePropertyChanged("Disability4_IsChecked")
            RaisePropertyChanged("Disability4_Visible")
            PropertyModified("Disability4_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability4_Visible As Boolean
        Get
            ' User code decides first; only Notspecified falls back to the ViewMode rule.
            Select Case Me.UserCodeCheckVisibility("Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' View mode hides an unset slot; Disability4 = Nothing in View gives
                            ' False, and a set value gives True.
                            If Me.Disability4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability4_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability4")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability4_ToolTip", "Enter Disability 4")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Fifth copy of the slot pattern, bound to the "Disability5" column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public Property Disability5 As Guid?
        Get
            ' First true Case wins, so a loaded ItemModel shadows any value LKPupilViewModel holds
            ' for "Disability5".
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.Disability5.HasValue Then
                        Return ItemModel.Disability5
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability5")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' Writes reach only ItemModel; LKPupilViewModel is read-only from this property's
            ' side.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Disability5
                ' True from ChangePropertyValue triggers the three notifications; False skips them
                ' but still reaches PropertyModified.
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability5, value, "Disability5") Then
                    RaisePropertyChanged("Disability5")
                    RaisePropertyChanged("Disability5_Visible")
                    RaisePropertyChanged("Disability5_Disability5LK")
                End If
                PropertyModified("Disability5", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability5_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Disability5", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox flag derived from HasValue; it holds no state of its own.
    ''' </summary>
    Public Property Disability5_IsChecked As Boolean
        Get
            Return Me.Disability5.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the branch so PropertyModified gets the pre-click state.
            Dim originalValue As Boolean = Me.Disability5.HasValue
            If value Then
                ' With no lookup entries, checking is refused with a message and the slot stays
                ' empty.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability5_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    Disability5_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability5_DisabilityLK")
                End If
            Else
                ' Setting False clears the slot, which also raises the Disability5 notifications
                ' from its setter.
                Me.Disability5 = Nothing
            End If
            RaisePropertyChanged("Disability5_IsChecked")
            RaisePropertyChanged("Disability5_Visible")
            PropertyModified("Disability5_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability5_Visible As Boolean
        Get
            ' Hide or Show from user code short-circuits the ViewMode check.
            Select Case Me.UserCodeCheckVisibility("Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode only a slot with a value is shown.
                            If Me.Disability5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability5_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability5")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability5_ToolTip", "Enter Disability 5")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Sixth copy of the slot pattern, bound to the "Disability6" column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public Property Disability6 As Guid?
        Get
            ' Read order: designer placeholder, ItemModel, LKPupilViewModel by "Disability6", then
            ' Nothing.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.Disability6.HasValue Then
                        Return ItemModel.Disability6
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability6")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' No write, notification or PropertyModified call without a loaded ItemModel.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Disability6
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability6, value, "Disability6") Then
                    RaisePropertyChanged("Disability6")
                    RaisePropertyChanged("Disability6_Visible")
                    RaisePropertyChanged("Disability6_Disability6LK")
                End If
                PropertyModified("Disability6", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability6_Label() As String
        Get
            Dim s As String = ""
            ' A False result from UserGetLabelDsc means no user label, so the language default
            ' "Disability 6" is used.
            If UserGetLabelDsc("Disability6", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return s
        End Get
    End Property

    Public Property Disability6_IsChecked As Boolean
        Get
            Return Me.Disability6.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.Disability6.HasValue
            If value Then
                ' Checking needs at least one AvailableDisabilityLK entry; otherwise the message
                ' is shown and nothing is assigned.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability6_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' First lookup entry chosen as the default, set through
                    ' Disability6_DisabilityLK.
                    Disability6_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability6_DisabilityLK")
                End If
            Else
                ' Unchecking clears through the setter, so its notifications and PropertyModified
                ' run as well.
                Me.Disability6 = Nothing
            End If
            RaisePropertyChanged("Disability6_IsChecked")
            RaisePropertyChanged("Disability6_Visible")
            PropertyModified("Disability6_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability6_Visible As Boolean
        Get
            ' User code has priority; an unrecognised enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode Disability6 = Nothing gives False; other modes give
                            ' True.
                            If Me.Disability6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability6_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability6")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability6_ToolTip", "Enter Disability 6")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Seventh copy of the slot pattern, bound to the "Disability7" column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public Property Disability7 As Guid?
        Get
            ' First true Case wins: design mode, then ItemModel, then LKPupilViewModel.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.Disability7.HasValue Then
                        Return ItemModel.Disability7
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability7")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' Writes need ItemModel; otherwise the value is discarded without notice.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Disability7
                ' Companion notifications go out only when ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability7, value, "Disability7") Then
                    RaisePropertyChanged("Disability7")
                    RaisePropertyChanged("Disability7_Visible")
                    RaisePropertyChanged("Disability7_Disability7LK")
                End If
                PropertyModified("Disability7", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability7_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Disability7", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return s
        End Get
    End Property

    Public Property Disability7_IsChecked As Boolean
        Get
            Return Me.Disability7.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.Disability7.HasValue
            If value Then
                ' An empty lookup list blocks checking and leaves the slot unset.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability7_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    Disability7_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability7_DisabilityLK")
                End If
            Else
                ' Clearing goes through the setter, so PropertyModified("Disability7") fires
                ' before the _IsChecked record.
                Me.Disability7 = Nothing
            End If
            RaisePropertyChanged("Disability7_IsChecked")
            RaisePropertyChanged("Disability7_Visible")
            PropertyModified("Disability7_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability7_Visible As Boolean
        Get
            ' User-code Hide or Show wins over the ViewMode rule.
            Select Case Me.UserCodeCheckVisibility("Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' An empty slot is hidden only in View mode.
                            If Me.Disability7.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability7_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability7")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability7_ToolTip", "Enter Disability 7")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Eighth and last copy of the slot pattern, bound to the "Disability8" column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public Property Disability8 As Guid?
        Get
            ' Same read precedence; a loaded ItemModel shadows LKPupilViewModel.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Dim s As String = "00000000-0000-0000-0000-000000000000"
                    Return Guid.Parse(s)
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.Disability8.HasValue Then
                        Return ItemModel.Disability8
                    Else
                        Return Nothing
                    End If
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Guid?)("Disability8")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Guid?)
            ' Writes reach ItemModel only.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Disability8
                If ChangePropertyValue(Of Guid?)(ItemModel.Disability8, value, "Disability8") Then
                    RaisePropertyChanged("Disability8")
                    RaisePropertyChanged("Disability8_Visible")
                    RaisePropertyChanged("Disability8_Disability8LK")
                End If
                ' Recorded even when the value did not change.
                PropertyModified("Disability8", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property Disability8_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Disability8", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return s
        End Get
    End Property

    Public Property Disability8_IsChecked As Boolean
        Get
            Return Me.Disability8.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.Disability8.HasValue
            If value Then
                ' Checking with no AvailableDisabilityLK entries shows the message and leaves
                ' Disability8 unset.
                If AvailableDisabilityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage(String.Concat("Select ", Disability8_Label), "No 'Disabilitys' found. Please close this form and define at least one 'Disability' in order to select this option")
                Else
                    ' Defaults to the first available entry, through Disability8_DisabilityLK.
                    Disability8_DisabilityLK = AvailableDisabilityLK(0)
                    RaisePropertyChanged("Disability8_DisabilityLK")
                End If
            Else
                ' Unchecking clears the slot through the setter.
                Me.Disability8 = Nothing
            End If
            RaisePropertyChanged("Disability8_IsChecked")
            RaisePropertyChanged("Disability8_Visible")
            PropertyModified("Disability8_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property Disability8_Visible As Boolean
        Get
            ' User code decides first; Notspecified falls back to ViewMode.
            Select Case Me.UserCodeCheckVisibility("Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' View mode with Disability8 = Nothing hides the field.
                            If Me.Disability8.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Disability8_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Disability8")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Disability8_ToolTip", "Enter Disability 8")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' The attribute binds this to the "DisabilityNote" column with MaxLength 10000; this setter
    ''' does not itself check the length.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public Property DisabilityNote As String
        Get
            ' String variant of the read order; the ItemModel value is returned as is, so it may
            ' be Nothing or empty.
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Return "(DisabilityNote Value)"
                Case Me.ItemModel IsNot Nothing
                    Return ItemModel.DisabilityNote
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of String)("DisabilityNote")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so the note cannot be set to Nothing
            ' through this property; an empty string does go through to ChangePropertyValue.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim originalValue As String = ItemModel.DisabilityNote
                    ' Only the note itself is re-raised on change.
                    If ChangePropertyValue(Of String)(ItemModel.DisabilityNote, value, "DisabilityNote") Then
                        RaisePropertyChanged("DisabilityNote")
                    End If
                    PropertyModified("DisabilityNote", originalValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property DisabilityNote_Label() As String
        Get
            Dim s As String = ""
            ' User label first, then the language string with default "Disability Note".
            If UserGetLabelDsc("DisabilityNote", s) = False Then
                s = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' The comparison with "" also matches Nothing, so in View mode an
                            ' empty or missing note is hidden.
                            If Me.DisabilityNote = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DisabilityNote")
            If s = "" Then s = XperiosLanguage.GetLanguageString("DisabilityNote_ToolTip", "Enter Disability Note")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' A user formatter for "DOB" wins. Otherwise a set DOB is formatted as a two-digit day, an
    ''' abbreviated month name and a two-digit year, using the current UI culture's month names; an
    ''' unset DOB gives an empty string.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("DOB", s) = False Then
                If DOB.HasValue Then
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Binds DOB to the "DOB" column; the value is an optional Date.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public Property DOB As Date?
        Get
            Select Case True
                Case Bootstrapper.IsDesignMode
                    ' Designer placeholder parsed with CDate, which follows the current culture's
                    ' parsing rules.
                    Return CDate("01-Jan-2000")
                Case Me.ItemModel IsNot Nothing
                    If ItemModel.DOB.HasValue Then
                        Return ItemModel.DOB
                    Else
                        Return Nothing
                    End If
                ' Fallback read of "DOB" from LKPupilViewModel when no ItemModel is loaded.
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of Date?)("DOB")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Date?)
            ' Writes need a loaded ItemModel, as with the other fields.
            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Date? = ItemModel.DOB
                ' On change, DOB_Formatted is re-raised as well because its text is derived from
                ' DOB.
                If ChangePropertyValue(Of Date?)(ItemModel.DOB, value, "DOB") Then
                    RaisePropertyChanged("DOB")
                    RaisePropertyChanged("DOB_Formatted")
                    RaisePropertyChanged("DOB_Visible")
                End If
                PropertyModified("DOB", originalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property DOB_Label() As String
        Get
            Dim s As String = ""
            ' User label first, then the language string with default "DOB".
            If UserGetLabelDsc("DOB", s) = False Then
                s = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when DOB holds a value.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return Me.DOB.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.DOB.HasValue
            Dim newDate As Date?
            ' Setting True always assigns today's date with the time stripped, replacing any DOB
            ' already held; setting False clears it.
            If value Then
                newDate = Date.Now.Date
            Else
                newDate = Nothing
            End If
            ' Assigned through the DOB setter, so nothing is stored without ItemModel, and a real
            ' change also raises DOB, DOB_Formatted and DOB_Visible.
            Me.DOB = newDate
            RaisePropertyChanged("DOB_IsChecked")
            RaisePropertyChanged("DOB_Visible")
            PropertyModified("DOB_IsChecked", originalValue, True)
        End Set
    End Property
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            ' User-code visibility first, then the ViewMode rule.
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an unset DOB is hidden; other modes always show it.
                            If Me.DOB.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            ' Override first, then the language key "DOB_ToolTip" with default "Enter DOB".
            Dim s As String = UserDefinedToolTip("DOB")
            If s = "" Then s = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Binds to the "DoctorsAddress" column with MaxLength 1000; the same string pattern as
    ''' DisabilityNote follows.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public Property DoctorsAddress As String
        Get
            ' Designer placeholder text, then ItemModel, then LKPupilViewModel by
            ' "DoctorsAddress".
            Select Case True
                Case Bootstrapper.IsDesignMode
                    Return "(DoctorsAddress Value)"
                Case Me.ItemModel IsNot Nothing
                    Return ItemModel.DoctorsAddress
                Case Me.LKPupilViewModel IsNot Nothing
                    Return Me.LKPupilViewModel.GetValue(Of String)("DoctorsAddress")
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As String)
            ' Nothing is ignored, while an empty string is passed on to ChangePropertyValue.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim originalValue As String = ItemModel.DoctorsAddress
                    ' Only DoctorsAddress is re-raised on change; PropertyModified below runs
                    ' either way.
                    If ChangePropertyValue(Of String)(ItemModel.DoctorsAddress, value, "DoctorsAddress") Then
                        RaisePropertyChanged("DoctorsAddress")
                    End If
                    PropertyModified("DoctorsAddress", originalValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label that identifies this value in the runtime language
    ''' </summary>
    Public ReadOnly Property DoctorsAddress_Label() As String
        Get
            Dim s As String = ""
            ' User label first, then the language string with default "Doctors Address".
            If UserGetLabelDsc("DoctorsAddress", s) = False Then
                s = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DoctorsAddress_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty or Nothing address hides the field.
                            If Me.DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DoctorsAddress_ToolTip As String
        Get
            ' Override first, then the key "DoctorsAddress_ToolTip" with default "Enter Doctors
            ' Address".
            Dim s As String = UserDefinedToolTip("DoctorsAddress")
            If s = "" Then s = XperiosLanguage.GetLanguageString("DoctorsAddress_ToolTip", "Enter Doctors Address")
            Return s
        End Get
    End Property

#End Region

#Region "Private Members"


#End Region

#Region "Other Code"


#End Region


End Class
