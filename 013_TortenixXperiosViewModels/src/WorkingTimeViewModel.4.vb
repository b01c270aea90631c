' Exposes the working-time fields of the current record to a bound view: AM and PM flags per
' weekday, nullable start and finish dates for each half, and companion label, tooltip and
' visibility properties, plus formatted-text and check-box properties for the dates. Getters read
' from ItemModel when it is set, otherwise from LKWorkingTimeViewModel through GetValue, and
' return a fixed sample in design mode. Setters write only into ItemModel, then flag the item, its
' parent collection and this view model as modified and report the old value through
' PropertyModified. Companion properties first ask the per-user hooks (UserGetLabelDsc,
' UserDefinedToolTip, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to
' XperiosLanguage strings keyed by property name. A setter must therefore raise change
' notifications for every companion whose output depends on the changed value.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class WorkingTimeViewModel

    Public ReadOnly Property SundayPMStart_Label() As String
        Get
            ' s starts empty and is passed to UserGetLabelDsc. When that call returns True, s is
            ' returned as it stands after the call. Otherwise the language lookup replaces it,
            ' using the property name as key and the English text as fallback.
            Dim s As String = ""
            If UserGetLabelDsc("SundayPMStart", s) Then
                'Nothing to be done
            Else
                ' The key from NameOf(SundayPMStart) is the same text as the literal used above. A
                ' rename would change this key but not the literal in the override lookup.
                s = XperiosLanguage.GetLanguageString(NameOf(SundayPMStart), "Sunday PMStart")
            End If
            Return s
        End Get
    End Property

    Public Property SundayPMStart_IsChecked() As Boolean
        Get
            ' The box is checked exactly when the date has a value. No separate flag is stored.
            Return (SundayPMStart.HasValue)
        End Get
        Set(ByVal value As Boolean)
            ' The state is captured before the assignment below, which changes SundayPMStart, so
            ' that PropertyModified reports the checked state as it was before the click.
            Dim ModifiedValue As Boolean = SundayPMStart.HasValue
            ' Checking stores today's date with the time part removed by Date.Now.Date. Unchecking
            ' stores Nothing, which is cast to Date? so that both branches of If have the same
            ' type.
            SundayPMStart = If(value, Date.Now.Date, CType(Nothing, Date?))
            ' Both notifications are raised on every set, even when the checked state did not
            ' change.
            RaisePropertyChanged(NameOf(SundayPMStart_IsChecked))
            RaisePropertyChanged(NameOf(SundayPMStart_Visible))
            Me.PropertyModified(NameOf(SundayPMStart_IsChecked), ModifiedValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user rule of Hide or Show wins. With no rule, a new record shows the field only once it
    ''' holds a date, and a record in any other view mode always shows it. Enum values other than
    ''' these three fall through to False.
    ''' </summary>
    Public ReadOnly Property SundayPMStart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SundayPMStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in New mode with SundayPMStart Nothing this returns False. The same
                    ' record in any other view mode returns True.
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.SundayPMStart.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only for visibility values other than Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property SundayPMStart_ToolTip() As String
        Get
            ' With VB's = operator, Nothing compares equal to "". A Nothing result from
            ' UserDefinedToolTip therefore also takes the language fallback.
            Dim s As String = UserDefinedToolTip(NameOf(SundayPMStart))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(SundayPMStart_ToolTip), "Enter Sunday PMStart")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags the property with the table name and column name it edits.
    ''' </summary>
    <VSEditor("tblWorkingTime", "ThursdayAM")>
    Public Property ThursdayAM As Boolean
        Get
            ' Design surfaces get a constant False without touching ItemModel or
            ' LKWorkingTimeViewModel.
            If Bootstrapper.IsDesignMode Then Return False
            ' ItemModel is checked first, so when both sources are set the model's value wins.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ThursdayAM
            End If
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)(NameOf(ThursdayAM))
            End If

            ' Nothing converts to False for a Boolean, so with neither source the flag reads as
            ' unchecked.
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' With no ItemModel the assignment is ignored entirely: no value is stored and no
            ' notification or modified flag is raised, even if the getter is reading values from
            ' LKWorkingTimeViewModel.
            If ItemModel IsNot Nothing Then
                ' The value is read before ChangePropertyValue so that PropertyModified receives
                ' the value from before the change.
                Dim OldValue As Boolean = ItemModel.ThursdayAM
                ' A notification is raised only when ChangePropertyValue returns True. The flags
                ' have no Formatted text and a visibility that does not depend on the value, so
                ' only the value itself is raised.
                If ChangePropertyValue(ItemModel.ThursdayAM, value, NameOf(ThursdayAM)) Then
                    RaisePropertyChanged(NameOf(ThursdayAM))
                End If

                ' These steps run on every set while ItemModel exists, including writes of an
                ' unchanged value. Rewriting the same value still marks the item and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only when Attached, so a detached item marks
                ' only itself.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(ThursdayAM), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ThursdayAM_Label() As String
        Get
            Dim s As String = ""
            ' The override lookup uses a literal key that matches NameOf(ThursdayAM). A rename
            ' would update only the language key below.
            If UserGetLabelDsc("ThursdayAM", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayAM), "Thursday AM")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ThursdayAM_Visible() As Boolean
        Get

            ' The flags have no value-based hiding. With no user rule, the field is visible in
            ' every view mode, including New.
            Select Case UserCodeCheckVisibility("ThursdayAM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim IsNewItem As Boolean = ViewMode = ViewModeEnum.New
                    Return True
            End Select
            Return False

        End Get
    End Property
    Public ReadOnly Property ThursdayAM_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ThursdayAM")
            If s = "" Then
                ' The language key is the literal property name plus the _ToolTip suffix. The
                ' English text is used when no translation exists.
                s = XperiosLanguage.GetLanguageString("ThursdayAM_ToolTip", "Enter Thursday AM")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' A user formatter wins when it returns True. Otherwise a present date becomes two-digit day,
    ''' abbreviated month name and two-digit year, and an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property ThursdayAMFinish_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ThursdayAMFinish", s) Then
                'Nothing to be done
            Else
                ' The format uses CurrentUICulture, not CurrentCulture, so the month abbreviation
                ' follows the interface language. The dd-MMM-yy pattern shows no time of day.
                If ThursdayAMFinish.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayAMFinish)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "ThursdayAMFinish")>
    Public Property ThursdayAMFinish As Date?
        Get
            ' Design mode returns a constant sample date so that the date editors and formatted
            ' text have something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' The stored nullable is passed through unchanged: its value when present, Nothing
                ' otherwise.
                If ItemModel.ThursdayAMFinish.HasValue Then
                    Return ItemModel.ThursdayAMFinish.Value
                Else
                    Return Nothing
                End If
            End If

            ' This source is used only without an ItemModel. GetValue is asked by property name,
            ' so the name must match what LKWorkingTimeViewModel holds.
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)(NameOf(ThursdayAMFinish))
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.ThursdayAMFinish
                ' A changed date also refreshes _Formatted and _Visible, which are both computed
                ' from it. _IsChecked is raised only by its own setter.
                If ChangePropertyValue(ItemModel.ThursdayAMFinish, value, NameOf(ThursdayAMFinish)) Then
                    RaisePropertyChanged(NameOf(ThursdayAMFinish))
                    RaisePropertyChanged(NameOf(ThursdayAMFinish_Formatted))
                    RaisePropertyChanged(NameOf(ThursdayAMFinish_Visible))
                End If

                ' As with the flags, the modified marking runs whenever ItemModel exists, whether
                ' or not the date actually changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(ThursdayAMFinish), OldValue, True)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The label reads the override by literal key first, then the language string keyed by NameOf.
    ''' </summary>
    Public ReadOnly Property ThursdayAMFinish_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ThursdayAMFinish", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayAMFinish), "Thursday AMFinish")
            End If
            Return s
        End Get
    End Property

    Public Property ThursdayAMFinish_IsChecked() As Boolean
        Get
            ' The getter goes through the ThursdayAMFinish property, so in design mode the sample
            ' date makes it read True.
            Return (ThursdayAMFinish.HasValue)
        End Get
        Set(ByVal value As Boolean)
            Dim ModifiedValue As Boolean = ThursdayAMFinish.HasValue
            ' The assignment runs the ThursdayAMFinish setter, where the date change, its
            ' Formatted and Visible notifications and the modified flags happen. With no ItemModel
            ' the date stays as it was, but the notifications and PropertyModified below still
            ' run.
            ThursdayAMFinish = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(ThursdayAMFinish_IsChecked))
            RaisePropertyChanged(NameOf(ThursdayAMFinish_Visible))
            ' The previous checked state is reported under the _IsChecked name. The date-level
            ' PropertyModified is raised separately inside the date setter.
            Me.PropertyModified(NameOf(ThursdayAMFinish_IsChecked), ModifiedValue, True)
        End Set
    End Property

    Public ReadOnly Property ThursdayAMFinish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ThursdayAMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In New mode an empty finish date hides the field. Once a date is set, the
                    ' setter's _Visible notification makes it reappear.
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.ThursdayAMFinish.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ThursdayAMFinish_ToolTip() As String
        Get
            ' A tooltip override of Nothing or "" falls back to the language string keyed
            ' ThursdayAMFinish_ToolTip.
            Dim s As String = UserDefinedToolTip(NameOf(ThursdayAMFinish))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayAMFinish_ToolTip), "Enter Thursday AMFinish")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ThursdayAMStart_Formatted() As String
        Get
            Dim s As String = ""
            ' Same rule as the other formatted dates: the user formatter first, then dd-MMM-yy in
            ' the UI culture, and empty text when no date is set.
            If UserGetFormattedValue("ThursdayAMStart", s) Then
                'Nothing to be done
            Else
                If ThursdayAMStart.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayAMStart)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "ThursdayAMStart")>
    Public Property ThursdayAMStart As Date?
        Get
            ' The sample date is parsed with CDate from a text literal.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ThursdayAMStart.HasValue Then
                    Return ItemModel.ThursdayAMStart.Value
                Else
                    Return Nothing
                End If
            End If

            ' Used only when ItemModel is Nothing. GetValue(Of Date?) keeps an absent value as
            ' Nothing rather than a default date.
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)(NameOf(ThursdayAMStart))
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.ThursdayAMStart
                ' Formatted and Visible are refreshed only on a real change, because neither can
                ' differ otherwise.
                If ChangePropertyValue(ItemModel.ThursdayAMStart, value, NameOf(ThursdayAMStart)) Then
                    RaisePropertyChanged(NameOf(ThursdayAMStart))
                    RaisePropertyChanged(NameOf(ThursdayAMStart_Formatted))
                    RaisePropertyChanged(NameOf(ThursdayAMStart_Visible))
                End If

                ' These steps run on every assignment while ItemModel exists, including those made
                ' by ThursdayAMStart_IsChecked.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(ThursdayAMStart), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ThursdayAMStart_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ThursdayAMStart", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayAMStart), "Thursday AMStart")
            End If
            Return s
        End Get
    End Property

    Public Property ThursdayAMStart_IsChecked() As Boolean
        Get
            Return (ThursdayAMStart.HasValue)
        End Get
        Set(ByVal value As Boolean)
            Dim ModifiedValue As Boolean = ThursdayAMStart.HasValue
            ' Checking an already-checked box stamps today's date again, replacing whatever date
            ' was stored.
            ThursdayAMStart = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(ThursdayAMStart_IsChecked))
            RaisePropertyChanged(NameOf(ThursdayAMStart_Visible))
            Me.PropertyModified(NameOf(ThursdayAMStart_IsChecked), ModifiedValue, True)
        End Set
    End Property

    Public ReadOnly Property ThursdayAMStart_Visible() As Boolean
        Get
            ' The visibility rule is keyed by NameOf(ThursdayAMStart), so a user rule stored under
            ' that name controls both New and existing records.
            Select Case UserCodeCheckVisibility(NameOf(ThursdayAMStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.ThursdayAMStart.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ThursdayAMStart_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ThursdayAMStart))
            If s = "" Then
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayAMStart_ToolTip), "Enter Thursday AMStart")
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "ThursdayPM")>
    Public Property ThursdayPM As Boolean
        Get
            ' Design mode reads False here, just as for ThursdayAM.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ThursdayPM
            End If
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)(NameOf(ThursdayPM))
            End If

            ' When neither ItemModel nor LKWorkingTimeViewModel is set, the Boolean Nothing
            ' becomes False.
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The write goes to ItemModel.ThursdayPM only. A value read from
            ' LKWorkingTimeViewModel cannot be changed through this property.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ThursdayPM
                If ChangePropertyValue(ItemModel.ThursdayPM, value, NameOf(ThursdayPM)) Then
                    RaisePropertyChanged(NameOf(ThursdayPM))
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' OldValue is reported even when the value did not change, because this call sits
                ' outside the ChangePropertyValue check.
                Me.PropertyModified(NameOf(ThursdayPM), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ThursdayPM_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ThursdayPM", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayPM), "Thursday PM")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ThursdayPM_Visible() As Boolean
        Get

            ' As for the other flags, Hide and Show decide; with no user rule the PM flag is
            ' always shown.
            Select Case UserCodeCheckVisibility("ThursdayPM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim IsNewItem As Boolean = ViewMode = ViewModeEnum.New
                    Return True
            End Select
            Return False

        End Get
    End Property
    Public ReadOnly Property ThursdayPM_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("ThursdayPM")
            If s = "" Then
                ' The key is a literal, so renaming the property needs this string changed by
                ' hand.
                s = XperiosLanguage.GetLanguageString("ThursdayPM_ToolTip", "Enter Thursday PM")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ThursdayPMFinish_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ThursdayPMFinish", s) Then
                'Nothing to be done
            Else
                ' No time of day is shown, so two dates on the same day format identically.
                If ThursdayPMFinish.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayPMFinish)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "ThursdayPMFinish")>
    Public Property ThursdayPMFinish As Date?
        Get
            ' The sample date keeps the Finish editors and formatted text populated in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ThursdayPMFinish.HasValue Then
                    Return ItemModel.ThursdayPMFinish.Value
                Else
                    Return Nothing
                End If
            End If

            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)(NameOf(ThursdayPMFinish))
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.ThursdayPMFinish
                ' On a real change, the value and both dependent texts are raised. Without a
                ' change, only the modified flags below are set.
                If ChangePropertyValue(ItemModel.ThursdayPMFinish, value, NameOf(ThursdayPMFinish)) Then
                    RaisePropertyChanged(NameOf(ThursdayPMFinish))
                    RaisePropertyChanged(NameOf(ThursdayPMFinish_Formatted))
                    RaisePropertyChanged(NameOf(ThursdayPMFinish_Visible))
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the Date? captured before the change, which may be
                ' Nothing.
                Me.PropertyModified(NameOf(ThursdayPMFinish), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ThursdayPMFinish_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ThursdayPMFinish", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayPMFinish), "Thursday PMFinish")
            End If
            Return s
        End Get
    End Property

    Public Property ThursdayPMFinish_IsChecked() As Boolean
        Get
            ' The box reads as checked whenever any date is stored, whatever that date is.
            Return (ThursdayPMFinish.HasValue)
        End Get
        Set(ByVal value As Boolean)
            Dim ModifiedValue As Boolean = ThursdayPMFinish.HasValue
            ' Unchecking clears the date through the setter, which also raises _Formatted, so the
            ' formatted text becomes empty.
            ThursdayPMFinish = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(ThursdayPMFinish_IsChecked))
            RaisePropertyChanged(NameOf(ThursdayPMFinish_Visible))
            Me.PropertyModified(NameOf(ThursdayPMFinish_IsChecked), ModifiedValue, True)
        End Set
    End Property

    Public ReadOnly Property ThursdayPMFinish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ThursdayPMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in New mode, checking this box sets today's date, the setter raises
                    ' _Visible, and this then returns True.
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.ThursdayPMFinish.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ThursdayPMFinish_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ThursdayPMFinish))
            If s = "" Then
                ' The English fallback text is used only when no translation for the key exists.
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayPMFinish_ToolTip), "Enter Thursday PMFinish")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ThursdayPMStart_Formatted() As String
        Get
            Dim s As String = ""
            ' A formatter override can return any text, including text for an empty date, because
            ' the HasValue check applies only on the fallback path.
            If UserGetFormattedValue("ThursdayPMStart", s) Then
                'Nothing to be done
            Else
                If ThursdayPMStart.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayPMStart)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "ThursdayPMStart")>
    Public Property ThursdayPMStart As Date?
        Get
            ' Design mode returns before ItemModel is read, so no model is needed in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ThursdayPMStart.HasValue Then
                    Return ItemModel.ThursdayPMStart.Value
                Else
                    Return Nothing
                End If
            End If

            ' LKWorkingTimeViewModel is consulted only when there is no ItemModel. If it is also
            ' Nothing, the getter returns Nothing.
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)(NameOf(ThursdayPMStart))
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.ThursdayPMStart
                ' ChangePropertyValue decides whether the stored date differs. Its result controls
                ' only the notifications, not the modified flags.
                If ChangePropertyValue(ItemModel.ThursdayPMStart, value, NameOf(ThursdayPMStart)) Then
                    RaisePropertyChanged(NameOf(ThursdayPMStart))
                    RaisePropertyChanged(NameOf(ThursdayPMStart_Formatted))
                    RaisePropertyChanged(NameOf(ThursdayPMStart_Visible))
                End If

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The PropertyModified call passes the property name, the prior value and True, in
                ' the same order as every setter in this class.
                Me.PropertyModified(NameOf(ThursdayPMStart), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ThursdayPMStart_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ThursdayPMStart", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayPMStart), "Thursday PMStart")
            End If
            Return s
        End Get
    End Property

    Public Property ThursdayPMStart_IsChecked() As Boolean
        Get
            Return (ThursdayPMStart.HasValue)
        End Get
        Set(ByVal value As Boolean)
            Dim ModifiedValue As Boolean = ThursdayPMStart.HasValue
            ' The date is set through ThursdayPMStart, so all of that setter's effects apply
            ' before the check-box notifications below.
            ThursdayPMStart = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(ThursdayPMStart_IsChecked))
            RaisePropertyChanged(NameOf(ThursdayPMStart_Visible))
            Me.PropertyModified(NameOf(ThursdayPMStart_IsChecked), ModifiedValue, True)
        End Set
    End Property

    Public ReadOnly Property ThursdayPMStart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ThursdayPMStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For dates, New mode hides an empty field. In other view modes, an empty
                    ' field is shown for entry.
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.ThursdayPMStart.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ThursdayPMStart_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ThursdayPMStart))
            If s = "" Then
                ' The fallback key comes from NameOf(ThursdayPMStart_ToolTip), so it follows a
                ' rename, unlike the literal keys used by the flag tooltips.
                s = XperiosLanguage.GetLanguageString(NameOf(ThursdayPMStart_ToolTip), "Enter Thursday PMStart")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' This flag follows the same read and write path as ThursdayAM, stored in the TuesdayAM
    ''' column.
    ''' </summary>
    <VSEditor("tblWorkingTime", "TuesdayAM")>
    Public Property TuesdayAM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.TuesdayAM
            End If
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)(NameOf(TuesdayAM))
            End If

            ' Without any source, the flag reads as False.
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            ' Assignments are dropped when ItemModel is Nothing, including those made while the
            ' view is showing LKWorkingTimeViewModel data.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.TuesdayAM
                If ChangePropertyValue(ItemModel.TuesdayAM, value, NameOf(TuesdayAM)) Then
                    RaisePropertyChanged(NameOf(TuesdayAM))
                End If

                ItemModel.MarkAsModified()
                ' Only an attached item propagates the modified flag to ParentCollection.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(TuesdayAM), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property TuesdayAM_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TuesdayAM", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(TuesdayAM), "Tuesday AM")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property TuesdayAM_Visible() As Boolean
        Get

            ' The key is a literal. With no user rule, the field is visible in New mode as well.
            Select Case UserCodeCheckVisibility("TuesdayAM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim IsNewItem As Boolean = ViewMode = ViewModeEnum.New
                    Return True
            End Select
            Return False

        End Get
    End Property
    Public ReadOnly Property TuesdayAM_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("TuesdayAM")
            If s = "" Then
                ' The fallback text is the literal English prompt for the field.
                s = XperiosLanguage.GetLanguageString("TuesdayAM_ToolTip", "Enter Tuesday AM")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property TuesdayAMFinish_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("TuesdayAMFinish", s) Then
                'Nothing to be done
            Else
                ' The formatted text depends on ThursdayAM-style HasValue logic: empty for no
                ' date, or the culture-formatted short date.
                If TuesdayAMFinish.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayAMFinish)
            End If
            Return s
        End Get
    End Property

    <VSEditor("tblWorkingTime", "TuesdayAMFinish")>
    Public Property TuesdayAMFinish As Date?
        Get
            ' Design mode short-circuits before either data source is read.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TuesdayAMFinish.HasValue Then
                    Return ItemModel.TuesdayAMFinish.Value
                Else
                    Return Nothing
                End If
            End If

            ' The lookup by NameOf keeps the name passed to GetValue in step with the property
            ' name.
            If (LKWorkingTimeViewModel IsNot Nothing) Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)(NameOf(TuesdayAMFinish))
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.TuesdayAMFinish
                ' _Visible is raised here because in New mode the field's visibility depends on
                ' whether this date is set.
                If ChangePropertyValue(ItemModel.TuesdayAMFinish, value, NameOf(TuesdayAMFinish)) Then
                    RaisePropertyChanged(NameOf(TuesdayAMFinish))
                    RaisePropertyChanged(NameOf(TuesdayAMFinish_Formatted))
                    RaisePropertyChanged(NameOf(TuesdayAMFinish_Visible))
                End If

                ' Marking happens even without a real change, so any write through this setter
                ' flags the record.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(TuesdayAMFinish), OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property TuesdayAMFinish_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TuesdayAMFinish", s) Then
                'Nothing to be done
            Else
                s = XperiosLanguage.GetLanguageString(NameOf(TuesdayAMFinish), "Tuesday AMFinish")
            End If
            Return s
        End Get
    End Property

    Public Property TuesdayAMFinish_IsChecked() As Boolean
        Get
            Return (TuesdayAMFinish.HasValue)
        End Get
        Set(ByVal value As Boolean)
            Dim ModifiedValue As Boolean = TuesdayAMFinish.HasValue
            ' Today's date at midnight when checked, Nothing when unchecked. The setter then
            ' records its own change.
            TuesdayAMFinish = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged(NameOf(TuesdayAMFinish_IsChecked))
            RaisePropertyChanged(NameOf(TuesdayAMFinish_Visible))
            Me.PropertyModified(NameOf(TuesdayAMFinish_IsChecked), ModifiedValue, True)
        End Set
    End Property

    Public ReadOnly Property TuesdayAMFinish_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuesdayAMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In New mode the finish date is shown only once it has a value. In any other
                    ' mode it is always shown.
                    If (ViewMode) = ViewModeEnum.New Then
                        If (Me.TuesdayAMFinish.HasValue) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Only visibility values other than Hide, Show and Notspecified reach this line.
            Return False
        End Get
    End Property


End Class
