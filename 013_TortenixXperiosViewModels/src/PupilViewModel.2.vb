' Exposes pupil record fields (consent dates 4 to 6, consent flags 1 to 6, the first contact's ID
' and relationship type) as bindable properties, each with companion label, tooltip, visibility
' and, for some, formatted-text or checkbox properties. Getters read from ItemModel when it is
' loaded, fall back to LKPupilViewModel by a string key, and return fixed values in design mode.
' Setters write only through ItemModel via ChangePropertyValue, raise notifications for the
' property and the companions derived from it, then report the old value to PropertyModified.
' Companion properties first consult per-user hooks (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility, UserGetFormattedValue) and otherwise fall back to XperiosLanguage
' strings or built-in rules.
Imports Tortenix.Xperios.Core.Logging
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports System.Delegate
Imports System.Collections.Concurrent
Partial Public Class PupilViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

    ''' <summary>
    ''' Nullable date. Reads come from design mode, then ItemModel, then LKPupilViewModel, then
    ''' Nothing, in that order. Writes are accepted only while ItemModel is set.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")> _
    Public Property ConsentDate4 As Nullable(Of Date)
        Get
            ' Design mode returns a fixed date literal without touching ItemModel or
            ' LKPupilViewModel, so a designer surface can render without a loaded record.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' An empty date in ItemModel comes back as Nothing, an empty Nullable(Of Date).
                ' Callers therefore see HasValue = False rather than a default date.
                If Me.ItemModel.ConsentDate4.HasValue Then
                    Return Me.ItemModel.ConsentDate4
                Else
                    Return Nothing
                End If
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' Fallback when no ItemModel is loaded. The key is a literal string, not NameOf,
                ' so renaming the property does not update this lookup.
                Return Me.LKPupilViewModel.GetValue(Of Nullable(Of Date))("ConsentDate4")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' With ItemModel Nothing the assignment is dropped silently, and the getter keeps
            ' returning whatever LKPupilViewModel holds.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below receives the pre-change value even though the call can write the new one.
                Dim mOldValue = Me.ItemModel.ConsentDate4
                ' Notifications fire only when ChangePropertyValue reports a change. _Formatted
                ' and _Visible are raised too because both are computed from this value; in Search
                ' mode, visibility depends on HasValue.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentDate4, value, NameOf(ConsentDate4)) Then
                    RaisePropertyChanged(NameOf(ConsentDate4))
                    RaisePropertyChanged(NameOf(ConsentDate4) & "_Formatted")
                    RaisePropertyChanged(NameOf(ConsentDate4) & "_Visible")
                End If
                ' Runs whether or not a change was reported, so PropertyModified sees every
                ' assignment made while ItemModel is loaded, including ones that leave the value
                ' the same.
                Me.PropertyModified(Of Nullable(Of Date))(NameOf(ConsentDate4), mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display label. A per-user label from UserGetLabelDsc wins; otherwise the language lookup
    ''' uses the property name as key, with a built-in English default.
    ''' </summary>
    Public ReadOnly Property ConsentDate4_Label As String
        Get
            Dim mLabel As String = ""
            ' When UserGetLabelDsc reports False, mLabel is replaced entirely by the language
            ' lookup, so any text it left in mLabel is discarded.
            If Me.UserGetLabelDsc(NameOf(ConsentDate4), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentDate4), "Consent Date 4")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of ConsentDate4. It is checked exactly when a date is present, and toggling it
    ''' sets or clears the date.
    ''' </summary>
    Public Property ConsentDate4_IsChecked As Boolean
        Get
            Return Me.ConsentDate4.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before the date is changed, so PropertyModified below gets the checkbox
            ' state as it was before this assignment.
            Dim bOldValue As Boolean = Me.ConsentDate4.HasValue

            If value = True Then
                ' Stores today's date with the time stripped; for example, ticking at 14:35 stores
                ' that day at 00:00. Ticking again when a date already exists overwrites it with
                ' today.
                Me.ConsentDate4 = Date.Now.Date
            Else
                Me.ConsentDate4 = Nothing
            End If

            ' The ConsentDate4 setter does not raise IsChecked, so the notification is raised
            ' here. _Visible is raised again regardless of whether the date changed.
            RaisePropertyChanged(NameOf(ConsentDate4_IsChecked))
            RaisePropertyChanged(NameOf(ConsentDate4_Visible))
            ' Recorded under the checkbox's own name, in addition to the ConsentDate4 entry made
            ' by the date setter. A single tick therefore produces two PropertyModified calls.
            Me.PropertyModified(Of Boolean)(NameOf(ConsentDate4_IsChecked), bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A Hide or Show result from UserCodeCheckVisibility overrides everything. Only Notspecified
    ''' falls through to the built-in rule, and any other enum value yields False.
    ''' </summary>
    Public ReadOnly Property ConsentDate4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentDate4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Search mode an empty date is hidden, so only fields that carry a search
                    ' value appear. Every other view mode shows the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.ConsentDate4.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' cases.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip. A non-empty user-defined tooltip wins; otherwise the language key is the property
    ''' name plus _ToolTip, with an "Enter …" default.
    ''' </summary>
    Public ReadOnly Property ConsentDate4_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentDate4))
            ' In Visual Basic, a Nothing string compares equal to "" with =, so a Nothing from
            ' UserDefinedToolTip also falls back to the language string.
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentDate4) & "_ToolTip", "Enter Consent Date 4")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Display text for ConsentDate5. UserGetFormattedValue gets the first chance; when it reports
    ''' False, the date is formatted here, or an empty string is returned when there is no date.
    ''' </summary>
    Public ReadOnly Property ConsentDate5_Formatted As String
        Get
            Dim mFormattedValue As String = ""
            If Me.UserGetFormattedValue("ConsentDate5", mFormattedValue) = False Then
                If Me.ConsentDate5.HasValue Then
                    ' Format dd-MMM-yy gives a two-digit day, the abbreviated month name, and a
                    ' two-digit year. The month name comes from the current UI culture, not from
                    ' CurrentCulture.
                    mFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ConsentDate5)
                End If
            End If
            Return mFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order and write rules as ConsentDate4: design mode, then ItemModel, then
    ''' LKPupilViewModel by key. Writes are ignored unless ItemModel is loaded.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")> _
    Public Property ConsentDate5 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ConsentDate5.HasValue Then
                    Return Me.ItemModel.ConsentDate5
                Else
                    Return Nothing
                End If
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' The key string must match the name LKPupilViewModel stores this field under. It
                ' is not tied to the property name by the compiler.
                Return Me.LKPupilViewModel.GetValue(Of Nullable(Of Date))("ConsentDate5")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentDate5
                ' A successful change refreshes ConsentDate5_Formatted and ConsentDate5_Visible
                ' along with the value itself, since both read ConsentDate5.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentDate5, value, NameOf(ConsentDate5)) Then
                    RaisePropertyChanged(NameOf(ConsentDate5))
                    RaisePropertyChanged(NameOf(ConsentDate5) & "_Formatted")
                    RaisePropertyChanged(NameOf(ConsentDate5) & "_Visible")
                End If
                ' The entry is reported with the pre-change value captured above, even when
                ' ChangePropertyValue found no difference.
                Me.PropertyModified(Of Nullable(Of Date))(NameOf(ConsentDate5), mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label lookup key is "ConsentDate5"; the default "Consent Date 5" is used only when both the
    ''' user hook and the language table supply nothing else.
    ''' </summary>
    Public ReadOnly Property ConsentDate5_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentDate5), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentDate5), "Consent Date 5")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Checkbox for ConsentDate5. Unticking clears the date to Nothing, and ticking always writes
    ''' today's date at midnight.
    ''' </summary>
    Public Property ConsentDate5_IsChecked As Boolean
        Get
            Return Me.ConsentDate5.HasValue
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = Me.ConsentDate5.HasValue

            If value = True Then
                Me.ConsentDate5 = Date.Now.Date
            Else
                Me.ConsentDate5 = Nothing
            End If

            ' Raised after the date assignment, so bindings re-read IsChecked against the already
            ' updated ConsentDate5.
            RaisePropertyChanged(NameOf(ConsentDate5_IsChecked))
            RaisePropertyChanged(NameOf(ConsentDate5_Visible))
            Me.PropertyModified(Of Boolean)(NameOf(ConsentDate5_IsChecked), bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility for ConsentDate5. The user hook decides first; otherwise Search mode hides the
    ''' field while it has no date.
    ''' </summary>
    Public ReadOnly Property ConsentDate5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentDate5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.ConsentDate5.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "ConsentDate5_ToolTip" when no user-defined tooltip is set.
    ''' </summary>
    Public ReadOnly Property ConsentDate5_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentDate5))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentDate5) & "_ToolTip", "Enter Consent Date 5")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Same formatting path as ConsentDate5_Formatted, applied to ConsentDate6. An empty date
    ''' yields "" unless the user hook supplies text.
    ''' </summary>
    Public ReadOnly Property ConsentDate6_Formatted As String
        Get
            Dim mFormattedValue As String = ""
            If Me.UserGetFormattedValue("ConsentDate6", mFormattedValue) = False Then
                If Me.ConsentDate6.HasValue Then
                    mFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ConsentDate6)
                End If
            End If
            Return mFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' ConsentDate6 follows the same lookup and change-notification pattern, raising its own
    ''' _Formatted and _Visible companions on change.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")> _
    Public Property ConsentDate6 As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ConsentDate6.HasValue Then
                    Return Me.ItemModel.ConsentDate6
                Else
                    Return Nothing
                End If
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Nullable(Of Date))("ConsentDate6")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' With no ItemModel there is nowhere to write, so neither notifications nor
            ' PropertyModified occur.
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentDate6
                If Me.ChangePropertyValue(Me.ItemModel.ConsentDate6, value, NameOf(ConsentDate6)) Then
                    RaisePropertyChanged(NameOf(ConsentDate6))
                    RaisePropertyChanged(NameOf(ConsentDate6) & "_Formatted")
                    RaisePropertyChanged(NameOf(ConsentDate6) & "_Visible")
                End If
                Me.PropertyModified(Of Nullable(Of Date))(NameOf(ConsentDate6), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentDate6_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentDate6), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentDate6), "Consent Date 6")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Ticked means ConsentDate6 has a value. Setting it to True replaces any existing date with
    ''' today's date.
    ''' </summary>
    Public Property ConsentDate6_IsChecked As Boolean
        Get
            Return Me.ConsentDate6.HasValue
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = Me.ConsentDate6.HasValue

            If value = True Then
                Me.ConsentDate6 = Date.Now.Date
            Else
                Me.ConsentDate6 = Nothing
            End If

            RaisePropertyChanged(NameOf(ConsentDate6_IsChecked))
            RaisePropertyChanged(NameOf(ConsentDate6_Visible))
            ' Logs the checkbox transition separately from the date change made through the
            ' ConsentDate6 setter.
            Me.PropertyModified(Of Boolean)(NameOf(ConsentDate6_IsChecked), bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Search mode hides an empty ConsentDate6; other modes show it unless the user hook says Hide.
    ''' </summary>
    Public ReadOnly Property ConsentDate6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentDate6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Me.ConsentDate6.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip for ConsentDate6, using the same user-first, language-second order as the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ConsentDate6_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentDate6))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentDate6) & "_ToolTip", "Enter Consent Date 6")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Boolean flag. In Visual Basic, Return Nothing for a Boolean yields False, so
    ''' design mode and the no-source case both read as unticked.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")> _
   Public Property ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                ' No HasValue test is needed here because the field cannot be empty; the stored
                ' value is returned as is.
                Return Me.ItemModel.ConsentGiven1
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven1")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven1
                ' Only the property itself is re-raised. No _Visible notification is needed,
                ' because ConsentGiven1_Visible never reads the flag's value.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven1, value, NameOf(ConsentGiven1)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven1))
                End If
                ' PropertyModified is typed as Boolean here, matching the non-nullable field.
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven1), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven1_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven1), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven1), "Consent Given 1")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the date fields, Notspecified returns True in both Search and other modes, so the
    ''' flag shows whatever its value unless the user hook says Hide.
    ''' </summary>
    Public ReadOnly Property ConsentGiven1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Default tooltip text is "Enter Consent Given 1", used when the user-defined tooltip is empty
    ''' or Nothing.
    ''' </summary>
    Public ReadOnly Property ConsentGiven1_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven1))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven1) & "_ToolTip", "Enter Consent Given 1")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Same shape as ConsentGiven1: Boolean value with a False fallback, and writes only through
    ''' ItemModel.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")> _
   Public Property ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentGiven2
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' Reads a Boolean from LKPupilViewModel under the literal key "ConsentGiven2".
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven2")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven2
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven2, value, NameOf(ConsentGiven2)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven2))
                End If
                ' Called even when the value did not change, with the value captured before
                ' ChangePropertyValue.
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven2), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven2_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven2), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven2), "Consent Given 2")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility ignores the flag's value; only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property ConsentGiven2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentGiven2_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven2))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven2) & "_ToolTip", "Enter Consent Given 2")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' ConsentGiven3 Boolean flag, with the same read order and write rules as the other
    ''' ConsentGiven properties.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")> _
   Public Property ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentGiven3
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven3")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven3
                ' The single notification is raised only when ChangePropertyValue reports a
                ' change.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven3, value, NameOf(ConsentGiven3)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven3))
                End If
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven3), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven3_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven3), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven3), "Consent Given 3")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Search and non-Search modes both return True for Notspecified.
    ''' </summary>
    Public ReadOnly Property ConsentGiven3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentGiven3_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven3))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven3) & "_ToolTip", "Enter Consent Given 3")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' ConsentGiven4 Boolean flag. Design mode and the no-source case yield False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")> _
   Public Property ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentGiven4
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven4")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven4
                ' Writes through ItemModel.ConsentGiven4 and notifies bindings only on a reported
                ' change.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven4, value, NameOf(ConsentGiven4)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven4))
                End If
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven4), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven4_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven4), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven4), "Consent Given 4")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden only when UserCodeCheckVisibility returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ConsentGiven4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentGiven4_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven4))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven4) & "_ToolTip", "Enter Consent Given 4")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' ConsentGiven5 Boolean flag, following the ConsentGiven1 pattern.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")> _
   Public Property ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentGiven5
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven5")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven5
                ' Old value captured before ChangePropertyValue feeds PropertyModified below.
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven5, value, NameOf(ConsentGiven5)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven5))
                End If
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven5), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven5_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven5), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven5), "Consent Given 5")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Notspecified always returns True for this flag, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ConsentGiven5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentGiven5_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven5))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven5) & "_ToolTip", "Enter Consent Given 5")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' ConsentGiven6 Boolean flag. Assignments are ignored while ItemModel is Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")> _
   Public Property ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ConsentGiven6
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                Return Me.LKPupilViewModel.GetValue(Of Boolean)("ConsentGiven6")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.ConsentGiven6
                If Me.ChangePropertyValue(Me.ItemModel.ConsentGiven6, value, NameOf(ConsentGiven6)) Then
                    RaisePropertyChanged(NameOf(ConsentGiven6))
                End If
                ' Reports every assignment made with ItemModel loaded, whether or not the value
                ' changed.
                Me.PropertyModified(Of Boolean)(NameOf(ConsentGiven6), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentGiven6_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ConsentGiven6), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven6), "Consent Given 6")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends only on the user hook, with a default of shown.
    ''' </summary>
    Public ReadOnly Property ConsentGiven6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ConsentGiven6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentGiven6_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(ConsentGiven6))
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(ConsentGiven6) & "_ToolTip", "Enter Consent Given 6")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid for the first contact. Design mode returns a fixed Guid parsed from a literal,
    ''' and an empty ID in ItemModel reads as Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")> _
   Public Property Contact1ID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Contact1ID.HasValue Then
                    Return Me.ItemModel.Contact1ID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' Fallback read uses the literal key "Contact1ID" with a Nullable(Of Guid) type
                ' argument.
                Return Me.LKPupilViewModel.GetValue(Of Nullable(Of Guid))("Contact1ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.Contact1ID
                If Me.ChangePropertyValue(Me.ItemModel.Contact1ID, value, NameOf(Contact1ID)) Then
                    ' On change, the ID, its visibility, and a notification named
                    ' "Contact1ID_Contact1IDLK" are raised, so anything bound under that composite
                    ' name re-reads.
                    RaisePropertyChanged(NameOf(Contact1ID))
                    RaisePropertyChanged(NameOf(Contact1ID) & "_Visible")
                    RaisePropertyChanged(NameOf(Contact1ID) & "_Contact1IDLK")
                End If
                Me.PropertyModified(Of Nullable(Of Guid))(NameOf(Contact1ID), mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1ID_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact1ID), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(Contact1ID), "Contact 1 ID")
            End If
            Return mLabel
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of Contact1ID, ticked when an ID is present.
    ''' </summary>
    Public Property Contact1ID_IsChecked As Boolean
        Get
            Return Me.Contact1ID.HasValue
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = Me.Contact1ID.HasValue

            ' Only unticking has an effect: it clears the ID. Ticking writes nothing, so with no
            ' ID the getter still returns False after the notification below, and a bound checkbox
            ' re-reads as unticked.
            If value = False Then
                Me.Contact1ID = Nothing
            End If

            RaisePropertyChanged(NameOf(Contact1ID_IsChecked))
            RaisePropertyChanged(NameOf(Contact1ID_Visible))
            ' The checkbox transition is reported even when ticking left the ID unchanged.
            Me.PropertyModified(Of Boolean)(NameOf(Contact1ID_IsChecked), bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Contact1ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' In Search mode, a Contact1ID with no value is hidden, so only set search
                        ' criteria are shown.
                        If Me.Contact1ID.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ToolTip As String
        Get
            Dim mTT As String = Me.UserDefinedToolTip(NameOf(Contact1ID))
            ' Tooltip default is "Enter Contact 1 ID", keyed by "Contact1ID_ToolTip".
            If mTT = "" Then mTT = XperiosLanguage.GetLanguageString(NameOf(Contact1ID) & "_ToolTip", "Enter Contact 1 ID")
            Return mTT
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid relationship type for the first contact, read and written with the same rules
    ''' as Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")> _
   Public Property Contact1RelationshipType As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Contact1RelationshipType.HasValue Then
                    Return Me.ItemModel.Contact1RelationshipType
                Else
                    Return Nothing
                End If
            ElseIf Me.LKPupilViewModel IsNot Nothing Then
                ' Fallback read from LKPupilViewModel under the literal key
                ' "Contact1RelationshipType".
                Return Me.LKPupilViewModel.GetValue(Of Nullable(Of Guid))("Contact1RelationshipType")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim mOldValue = Me.ItemModel.Contact1RelationshipType
                If Me.ChangePropertyValue(Me.ItemModel.Contact1RelationshipType, value, NameOf(Contact1RelationshipType)) Then
                    RaisePropertyChanged(NameOf(Contact1RelationshipType))
                    RaisePropertyChanged(NameOf(Contact1RelationshipType) & "_Visible")
                    ' Besides the value and _Visible, the notification named
                    ' "Contact1RelationshipType_Contact1RelationshipTypeLK" is raised, so bindings
                    ' on that name refresh when the type changes.
                    RaisePropertyChanged(NameOf(Contact1RelationshipType) & "_Contact1RelationshipTypeLK")
                End If
                ' Old value captured before the change is passed on, whether or not a change was
                ' reported.
                Me.PropertyModified(Of Nullable(Of Guid))(NameOf(Contact1RelationshipType), mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the relationship type. The per-user label wins over the language string, whose
    ''' default is "Contact 1 Relationship Type".
    ''' </summary>
    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim mLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Contact1RelationshipType), mLabel) = False Then
                mLabel = XperiosLanguage.GetLanguageString(NameOf(Contact1RelationshipType), "Contact 1 Relationship Type")
            End If
            Return mLabel
        End Get
    End Property
End Class
