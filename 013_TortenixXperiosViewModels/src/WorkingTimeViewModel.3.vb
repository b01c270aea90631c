' Exposes the Saturday-afternoon and Sunday working-time fields of a record to data binding. Each
' field reads from ItemModel when one is present, and otherwise reads by name from
' LKWorkingTimeViewModel. Every field follows the same shape: a main property whose setter writes
' through ChangePropertyValue, raises notifications, flags ItemModel, the parent collection and
' this object as modified, and reports the old value to PropertyModified. Companion _Label,
' _ToolTip and _Visible properties consult user hooks first and then fall back to XperiosLanguage
' lookups or ViewMode rules. The nullable dates add _Formatted text and an _IsChecked toggle that
' sets or clears the date, routed through the main setter.
Imports Tortenix.Xperios.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class WorkingTimeViewModel

    ''' <summary>
    ''' The Boolean flag is read in priority order: design mode yields False, then ItemModel, then
    ''' the LKWorkingTimeViewModel lookup. When neither source exists it returns Nothing, which VB
    ''' converts to False for a Boolean.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SaturdayPM")>
    Public Property SaturdayPM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SaturdayPM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The lookup key is a literal string rather than NameOf, so renaming the property
                ' does not update it; it must keep matching the name GetValue is asked for.
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("SaturdayPM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Writes are accepted only when ItemModel exists. While values come from
            ' LKWorkingTimeViewModel the property is effectively read-only and the assignment is
            ' dropped without error.
            If ItemModel IsNot Nothing Then
                ' This is read before ChangePropertyValue, so PropertyModified later reports the
                ' value held prior to this assignment.
                Dim oldValue = ItemModel.SaturdayPM
                ' Change notification depends on ChangePropertyValue returning True; the Boolean
                ' flags have no dependent _Formatted or _Visible member to refresh.
                If ChangePropertyValue(ItemModel.SaturdayPM, value) Then
                    RaisePropertyChanged()
                End If
                ' These modification steps run whether or not ChangePropertyValue reported a
                ' change, so assigning the current value again still marks the record, the parent
                ' collection and this object as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is consulted only while Attached is True; a detached instance
                ' updates just its own state.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                ' The field name, the value captured before the change and True are passed to
                ' PropertyModified, with the generic argument matching the property type (Date? in
                ' the date setters).
                Me.PropertyModified(Of Boolean)(NameOf(SaturdayPM), oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it placed in retVal is kept. Otherwise
    ''' XperiosLanguage is asked with the bare property name as key and "Saturday PM" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property SaturdayPM_Label As String
        Get
            Dim retVal As String = ""
            ' retVal starts as an empty string, so a user hook that returns True without filling
            ' it yields an empty label.
            If UserGetLabelDsc(NameOf(SaturdayPM), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SaturdayPM), "Saturday PM")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in two stages. The user hook wins when it returns Hide or Show; on
    ''' Notspecified this flag is visible in every ViewMode, because the inner Select holds only a
    ''' Case Else.
    ''' </summary>
    Public ReadOnly Property SaturdayPM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SaturdayPM))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select

            End Select
            ' This line is reached only if UserCodeCheckVisibility returns something other than
            ' Hide, Show or Notspecified.
            Return False
        End Get
    End Property
    Public ReadOnly Property SaturdayPM_ToolTip As String
        Get
            ' A non-empty user tool tip is used as is. An empty one falls back to the key
            ' "SaturdayPM_ToolTip", which, unlike the label key, carries a suffix.
            Dim retVal As String = UserDefinedToolTip(NameOf(SaturdayPM))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SaturdayPM_ToolTip", "Enter Saturday PM")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise the date is
    ''' formatted with the current UI culture, so 1 January 2000 becomes "01-Jan-00" under an
    ''' English culture. A date of Nothing leaves the empty string.
    ''' </summary>
    Public ReadOnly Property SaturdayPMFinish_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SaturdayPMFinish), retVal) = False Then
                If SaturdayPMFinish IsNot Nothing Then
                    ' Only day, abbreviated month and two-digit year are rendered; any time of day
                    ' in the value is not shown.
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayPMFinish)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The nullable date resolves like the Boolean flags, except design mode returns a fixed 1
    ''' January 2000 and missing values come back as Nothing rather than a default.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SaturdayPMFinish")>
    Public Property SaturdayPMFinish As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' When the model field has no value, the getter returns Nothing, so bindings see
                ' an empty date.
                If ItemModel.SaturdayPMFinish.HasValue Then
                    Return ItemModel.SaturdayPMFinish
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' This uses the same string-keyed fallback as the flags, requested as Date? so an
                ' absent value can come back as Nothing.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SaturdayPMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SaturdayPMFinish
                ' A real change refreshes three bindings: the date, its formatted text, and its
                ' visibility, because in View mode visibility depends on whether the date is set.
                If ChangePropertyValue(ItemModel.SaturdayPMFinish, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SaturdayPMFinish_Formatted))
                    RaisePropertyChanged(NameOf(SaturdayPMFinish_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SaturdayPMFinish), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SaturdayPMFinish_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(NameOf(SaturdayPMFinish), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SaturdayPMFinish), "Saturday PMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' This is a checkbox view of whether SaturdayPMFinish holds a date. Because the getter runs
    ''' through the full SaturdayPMFinish getter, it reads True in design mode.
    ''' </summary>
    Public Property SaturdayPMFinish_IsChecked As Boolean
        Get
            Return SaturdayPMFinish IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The checked state is taken from the getter before the toggle, so PropertyModified
            ' receives the state prior to this call.
            Dim oldValue As Boolean = (SaturdayPMFinish IsNot Nothing)
            If value Then
                ' Checking stores today's date at midnight via Date.Now.Date and replaces any date
                ' already present; a field holding 15 March that is set to True again becomes
                ' today's date.
                SaturdayPMFinish = Date.Now.Date
            Else
                ' Both branches go through the SaturdayPMFinish setter, so with no ItemModel
                ' nothing is stored, yet the notifications and PropertyModified below still run.
                SaturdayPMFinish = Nothing
            End If
            RaisePropertyChanged(NameOf(SaturdayPMFinish_IsChecked))
            ' Visible is raised here as well as in the date setter, where it is raised only when
            ' ChangePropertyValue reports a change.
            RaisePropertyChanged(NameOf(SaturdayPMFinish_Visible))
            Me.PropertyModified(Of Boolean)(NameOf(SaturdayPMFinish_IsChecked), oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' With no user override, the finish date is hidden in View mode while it is empty and shown
    ''' once set. In any other ViewMode it is shown regardless of value; View with Nothing gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property SaturdayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SaturdayPMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If SaturdayPMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            ' This fall-through to False applies only to hook results outside the three listed
            ' cases.
            Return False
        End Get
    End Property
    Public ReadOnly Property SaturdayPMFinish_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SaturdayPMFinish))
            ' An empty user tool tip falls back to the key "SaturdayPMFinish_ToolTip" with an
            ' English default.
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SaturdayPMFinish_ToolTip", "Enter Saturday PMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' This mirrors SaturdayPMFinish_Formatted for the start date: a user formatter first, then the
    ''' culture-sensitive dd-MMM-yy pattern, and empty text for Nothing.
    ''' </summary>
    Public ReadOnly Property SaturdayPMStart_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SaturdayPMStart), retVal) = False Then
                If SaturdayPMStart IsNot Nothing Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayPMStart)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The start date reads in the same order as the finish date: the fixed design-mode date, then
    ''' ItemModel, then the named lookup.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SaturdayPMStart")>
    Public Property SaturdayPMStart As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SaturdayPMStart.HasValue Then
                    Return ItemModel.SaturdayPMStart
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The literal key "SaturdayPMStart" must stay in step with the property name by
                ' hand.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SaturdayPMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SaturdayPMStart
                ' Formatted and Visible are refreshed together with the value, since both derive
                ' from it.
                If ChangePropertyValue(ItemModel.SaturdayPMStart, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SaturdayPMStart_Formatted))
                    RaisePropertyChanged(NameOf(SaturdayPMStart_Visible))
                End If
                ' The record is marked modified even for an unchanged value, matching the other
                ' setters.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SaturdayPMStart), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SaturdayPMStart_Label As String
        Get
            Dim retVal As String = ""
            ' The label key is the property name itself, and the default text "Saturday PMStart"
            ' is used when the user hook declines.
            If UserGetLabelDsc(NameOf(SaturdayPMStart), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SaturdayPMStart), "Saturday PMStart")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The checkbox is tied to SaturdayPMStart the same way the finish checkbox is tied to its
    ''' date.
    ''' </summary>
    Public Property SaturdayPMStart_IsChecked As Boolean
        Get
            Return SaturdayPMStart IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = (SaturdayPMStart IsNot Nothing)
            If value Then
                ' Ticking assigns today's date without a time part; unticking clears it to Nothing
                ' through the main setter.
                SaturdayPMStart = Date.Now.Date
            Else
                SaturdayPMStart = Nothing
            End If
            RaisePropertyChanged(NameOf(SaturdayPMStart_IsChecked))
            RaisePropertyChanged(NameOf(SaturdayPMStart_Visible))
            ' The Boolean before the toggle is reported, not the date that was replaced.
            Me.PropertyModified(Of Boolean)(NameOf(SaturdayPMStart_IsChecked), oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In View mode an empty start date is hidden; other modes always show it, unless the user hook
    ''' says otherwise.
    ''' </summary>
    Public ReadOnly Property SaturdayPMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SaturdayPMStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If SaturdayPMStart Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SaturdayPMStart_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SaturdayPMStart))
            ' An empty hook result falls back to the suffixed key "SaturdayPMStart_ToolTip".
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SaturdayPMStart_ToolTip", "Enter Saturday PMStart")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' This follows the same read path as SaturdayPM: False in design mode, then ItemModel, then
    ''' the named lookup, and Nothing (False) with no source.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayAM")>
    Public Property SundayAM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SundayAM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("SundayAM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Without ItemModel the assignment is ignored, even if the getter is showing a value
            ' from LKWorkingTimeViewModel.
            If ItemModel IsNot Nothing Then
                ' The previous flag is kept so PropertyModified can report the transition, for
                ' example False to True.
                Dim oldValue = ItemModel.SundayAM
                If ChangePropertyValue(ItemModel.SundayAM, value) Then
                    RaisePropertyChanged()
                End If
                ' Modification flags are set unconditionally once ItemModel exists, independent of
                ' the ChangePropertyValue result.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Boolean)(NameOf(SundayAM), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SundayAM_Label As String
        Get
            Dim retVal As String = ""
            ' The user label hook takes precedence; the language fallback uses key "SundayAM" and
            ' default "Sunday AM".
            If UserGetLabelDsc(NameOf(SundayAM), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SundayAM), "Sunday AM")
            Return retVal
        End Get
    End Property
    Public ReadOnly Property SundayAM_Visible As Boolean
        Get
            ' The Boolean flags ignore ViewMode entirely: without a Hide or Show override they are
            ' always visible.
            Select Case UserCodeCheckVisibility(NameOf(SundayAM))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SundayAM_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SundayAM))
            ' The tool tip fallback key is "SundayAM_ToolTip".
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SundayAM_ToolTip", "Enter Sunday AM")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The formatted text is "" when the date is Nothing and the user formatter declines; 5 June
    ''' 2024 would render as "05-Jun-24" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property SundayAMFinish_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SundayAMFinish), retVal) = False Then
                If SundayAMFinish IsNot Nothing Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayAMFinish)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' In design mode this returns 1 January 2000 without touching ItemModel or
    ''' LKWorkingTimeViewModel.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayAMFinish")>
    Public Property SundayAMFinish As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SundayAMFinish.HasValue Then
                    Return ItemModel.SundayAMFinish
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                ' The Date? result from the named lookup is returned directly, so Nothing there
                ' also shows as an empty date.
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SundayAMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SundayAMFinish
                ' The return value of ChangePropertyValue gates only the notifications; the
                ' bookkeeping after End If always runs.
                If ChangePropertyValue(ItemModel.SundayAMFinish, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SundayAMFinish_Formatted))
                    RaisePropertyChanged(NameOf(SundayAMFinish_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SundayAMFinish), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SundayAMFinish_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(NameOf(SundayAMFinish), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SundayAMFinish), "Sunday AMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The getter is True exactly when SundayAMFinish is not Nothing.
    ''' </summary>
    Public Property SundayAMFinish_IsChecked As Boolean
        Get
            Return SundayAMFinish IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = (SundayAMFinish IsNot Nothing)
            If value Then
                ' Because the value is Date.Now.Date, repeated ticks on the same day store the
                ' same midnight value.
                SundayAMFinish = Date.Now.Date
            Else
                SundayAMFinish = Nothing
            End If
            RaisePropertyChanged(NameOf(SundayAMFinish_IsChecked))
            RaisePropertyChanged(NameOf(SundayAMFinish_Visible))
            ' The checkbox property name is reported, not SundayAMFinish, so the date setter's own
            ' PropertyModified call also fires for the same action.
            Me.PropertyModified(Of Boolean)(NameOf(SundayAMFinish_IsChecked), oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In View mode the field is shown only when a date is present; everywhere else it is shown
    ''' unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property SundayAMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SundayAMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If SundayAMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SundayAMFinish_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SundayAMFinish))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SundayAMFinish_ToolTip", "Enter Sunday AMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The start date's formatted text uses the same pattern and culture as the finish date.
    ''' </summary>
    Public ReadOnly Property SundayAMStart_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SundayAMStart), retVal) = False Then
                If SundayAMStart IsNot Nothing Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayAMStart)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The start date is read from ItemModel when present, otherwise by the literal name
    ''' "SundayAMStart".
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayAMStart")>
    Public Property SundayAMStart As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SundayAMStart.HasValue Then
                    Return ItemModel.SundayAMStart
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SundayAMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SundayAMStart
                ' A change here notifies the value, SundayAMStart_Formatted and
                ' SundayAMStart_Visible in that order.
                If ChangePropertyValue(ItemModel.SundayAMStart, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SundayAMStart_Formatted))
                    RaisePropertyChanged(NameOf(SundayAMStart_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SundayAMStart), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SundayAMStart_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(NameOf(SundayAMStart), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SundayAMStart), "Sunday AMStart")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The checkbox reflects whether SundayAMStart has a date and sets or clears it through that
    ''' property.
    ''' </summary>
    Public Property SundayAMStart_IsChecked As Boolean
        Get
            Return SundayAMStart IsNot Nothing
        End Get
        Set(value As Boolean)
            ' This must be read before the assignment below, since afterwards the getter returns
            ' the new state.
            Dim oldValue As Boolean = (SundayAMStart IsNot Nothing)
            If value Then
                SundayAMStart = Date.Now.Date
            Else
                SundayAMStart = Nothing
            End If
            RaisePropertyChanged(NameOf(SundayAMStart_IsChecked))
            RaisePropertyChanged(NameOf(SundayAMStart_Visible))
            Me.PropertyModified(Of Boolean)(NameOf(SundayAMStart_IsChecked), oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Only View mode makes visibility depend on the value; an empty start date is hidden there.
    ''' </summary>
    Public ReadOnly Property SundayAMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SundayAMStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If SundayAMStart Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SundayAMStart_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SundayAMStart))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SundayAMStart_ToolTip", "Enter Sunday AMStart")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The SundayPM flag uses the same ItemModel-first read and string-keyed fallback as the other
    ''' flags.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayPM")>
    Public Property SundayPM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.SundayPM
            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("SundayPM")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Setting is a no-op without ItemModel: no notification and no modification flags.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SundayPM
                If ChangePropertyValue(ItemModel.SundayPM, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Boolean)(NameOf(SundayPM), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SundayPM_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(NameOf(SundayPM), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SundayPM), "Sunday PM")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Without an override, SundayPM is visible in all view modes.
    ''' </summary>
    Public ReadOnly Property SundayPM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SundayPM))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else

                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SundayPM_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SundayPM))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SundayPM_ToolTip", "Enter Sunday PM")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' Empty text is returned for a missing SundayPMFinish unless a user formatter supplies
    ''' something.
    ''' </summary>
    Public ReadOnly Property SundayPMFinish_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SundayPMFinish), retVal) = False Then
                If SundayPMFinish IsNot Nothing Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayPMFinish)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' SundayPMFinish returns 1 January 2000 in design mode, the model value when ItemModel exists,
    ''' and otherwise the named lookup result.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayPMFinish")>
    Public Property SundayPMFinish As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SundayPMFinish.HasValue Then
                    Return ItemModel.SundayPMFinish
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SundayPMFinish")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SundayPMFinish
                ' All three dependent bindings refresh only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.SundayPMFinish, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SundayPMFinish_Formatted))
                    RaisePropertyChanged(NameOf(SundayPMFinish_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SundayPMFinish), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SundayPMFinish_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(NameOf(SundayPMFinish), retVal) = False Then retVal = XperiosLanguage.GetLanguageString(NameOf(SundayPMFinish), "Sunday PMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The check state is derived from the date, so it has no storage of its own.
    ''' </summary>
    Public Property SundayPMFinish_IsChecked As Boolean
        Get
            Return SundayPMFinish IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = (SundayPMFinish IsNot Nothing)
            If value Then
                ' Ticking overwrites an existing finish date with today's date.
                SundayPMFinish = Date.Now.Date
            Else
                SundayPMFinish = Nothing
            End If
            RaisePropertyChanged(NameOf(SundayPMFinish_IsChecked))
            RaisePropertyChanged(NameOf(SundayPMFinish_Visible))
            Me.PropertyModified(Of Boolean)(NameOf(SundayPMFinish_IsChecked), oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' An empty finish date is hidden in View mode, and any other mode shows it.
    ''' </summary>
    Public ReadOnly Property SundayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SundayPMFinish))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If SundayPMFinish Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SundayPMFinish_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf(SundayPMFinish))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString("SundayPMFinish_ToolTip", "Enter Sunday PMFinish")
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' The start text is built from SundayPMStart with the current UI culture, for example
    ''' "01-Jan-00" in design mode under an English culture.
    ''' </summary>
    Public ReadOnly Property SundayPMStart_Formatted As String
        Get
            Dim retVal As String = ""
            If UserGetFormattedValue(NameOf(SundayPMStart), retVal) = False Then
                If SundayPMStart IsNot Nothing Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayPMStart)
                End If
            End If
            Return retVal
        End Get
    End Property
    ''' <summary>
    ''' SundayPMStart uses the same three-source read order as the other dates.
    ''' </summary>
    <VSEditor("tblWorkingTime", "SundayPMStart")>
    Public Property SundayPMStart As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SundayPMStart.HasValue Then
                    Return ItemModel.SundayPMStart
                Else
                    Return Nothing
                End If

            ElseIf LKWorkingTimeViewModel IsNot Nothing Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("SundayPMStart")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Writes require ItemModel, and the previous value is captured for PropertyModified
            ' before ChangePropertyValue runs.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SundayPMStart
                If ChangePropertyValue(ItemModel.SundayPMStart, value) Then
                    RaisePropertyChanged()
                    RaisePropertyChanged(NameOf(SundayPMStart_Formatted))
                    RaisePropertyChanged(NameOf(SundayPMStart_Visible))
                End If
                ' The model, the attached parent collection and this object are all flagged as
                ' modified even when the value did not change.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date?)(NameOf(SundayPMStart), oldValue, True)
            End If
        End Set
    End Property
End Class
