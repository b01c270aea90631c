' Exposes the tblBookingLine columns from ExamCentre to LedgerCode as bindable properties backed
' by ItemModel, most with _Label, _ToolTip and _Visible companions and some with _IsChecked or
' _Formatted ones. Reads go straight to ItemModel, returning the type's default when ItemModel is
' Nothing and a fixed value while Bootstrapper.IsDesignMode is set. Writes pass through
' ChangePropertyValue, raise notifications for the property and the companions that depend on it,
' then flag ItemModel, the owning ParentCollection (only when Attached) and this view model as
' modified before reporting the old value to PropertyModified. Companions first ask a per-field
' user hook (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility, UserGetFormattedValue)
' and fall back to XperiosLanguage text, the built-in visibility rule or currency formatting.
Partial Public Class BookingLineViewModel

#Region "tblBookingLine - Partial, completed manually - Source: bookingLine.vb"

    ''' <summary>
    ''' Optional Guid link stored on ItemModel; Nothing means no exam centre is set, and that state
    ''' drives ExamCentre_IsChecked and, in Edit mode, ExamCentre_Visible.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "ExamCentre")>
    Public Property ExamCentre As System.Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid without touching ItemModel, which does not exist
            ' inside the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no ItemModel the getter reports Nothing, so ExamCentre_IsChecked reads False
            ' and the Edit-mode visibility rule hides the field.
            If Me.ItemModel Is Nothing Then
                Return Nothing
            End If

            ' Returns the stored value when it has one and Nothing otherwise, so callers only ever
            ' see a set Guid or Nothing.
            If Me.ItemModel.ExamCentre.HasValue() = True Then
                Return Me.ItemModel.ExamCentre
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' Writes are dropped while no ItemModel is loaded, so nothing below runs and no
            ' modified flags are raised.
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Nullable(Of Guid) = Me.ItemModel.ExamCentre
            ' The Boolean result of ChangePropertyValue gates only the notifications;
            ' ExamCentre_Visible and ExamCentre_ExamBoardCentreLK are re-read because both are
            ' derived from this value.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.ExamCentre, value, "ExamCentre") Then
                Me.RaisePropertyChanged("ExamCentre")
                Me.RaisePropertyChanged("ExamCentre_Visible")
                Me.RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")
            End If
            ' The modified flags and the PropertyModified call run whether or not
            ' ChangePropertyValue reported a change, so assigning the same Guid again still marks
            ' the line and its collection as modified.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamCentre", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption text: UserGetLabelDsc gets the first chance and fills s when it returns True;
    ''' otherwise the XperiosLanguage lookup for the "ExamCentre" key is used with its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ExamCentre_Label As String
        Get
            Dim s As String = ""
            ' s is passed in already set to "" so a hook returning True without writing to it
            ' yields an empty caption rather than the language text.
            If Me.UserGetLabelDsc("ExamCentre", s) = False Then
                Return XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view over ExamCentre: the getter is derived purely from HasValue, so it cannot
    ''' disagree with the stored Guid.
    ''' </summary>
    Public Property ExamCentre_IsChecked As Boolean
        Get
            Return Me.ExamCentre.HasValue
        End Get
        Set(value As Boolean)
            ' before captures the old checked state for PropertyModified, since the assignments
            ' below may change ExamCentre.
            Dim before As Boolean = Me.ExamCentre.HasValue
            If value = False Then
                Me.ExamCentre = Nothing
            Else
                ' Checking with an empty AvailableExamBoardCentreLK only shows a message;
                ' ExamCentre stays Nothing, so after the notifications below the checkbox re-reads
                ' as False. With three available centres, item 0 is assigned and the getter then
                ' reads True.
                If Me.AvailableExamBoardCentreLK.Count = 0 Then
                    Call BaseViewModel.DisplayMessage("Select " & Me.ExamCentre_Label, "No 'Exam Board Centres' found. Please close this form and define at least one 'Exam Board Centre' in order to select this option")
                Else
                    'Select the first item as the default
                    Me.ExamCentre_ExamBoardCentreLK = Me.AvailableExamBoardCentreLK(0)
                    ' Assigning ExamCentre_ExamBoardCentreLK is what gives ExamCentre a value; the
                    ' extra notification keeps the bound selection in step with it.
                    Me.RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")
                End If
            End If
            ' Raised on every path, including the empty-list path, so a bound checkbox re-reads
            ' the getter and snaps back when no centre could be chosen.
            Me.RaisePropertyChanged("ExamCentre_IsChecked")
            Me.RaisePropertyChanged("ExamCentre_Visible")
            Me.PropertyModified("ExamCentre_IsChecked", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility resolves in two stages: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, otherwise the view mode decides.
    ''' </summary>
    Public ReadOnly Property ExamCentre_Visible As Boolean
        Get
            ' Any enum value other than the three listed falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("ExamCentre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user override, only Edit mode is selective; every other ViewMode
                    ' shows the field even when it is empty.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode an unset centre is hidden: ExamCentre Nothing gives
                            ' False, any Guid gives True.
                            If Me.ExamCentre.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text from UserDefinedToolTip, falling back to the XperiosLanguage
    ''' "ExamCentre_ToolTip" entry.
    ''' </summary>
    Public ReadOnly Property ExamCentre_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("ExamCentre")
            ' VB string comparison treats Nothing as equal to "", so a hook returning either one
            ' falls back to the language text.
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ExamCentre_ToolTip", "Enter Exam Centre")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid link for the exam session grade; unlike ExamCentre it has no lookup companion
    ''' to refresh when it changes.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "ExamSessionGrade")>
    Public Property ExamSessionGrade As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel Is Nothing Then
                Return Nothing
            End If

            If Me.ItemModel.ExamSessionGrade.HasValue() = True Then
                Return Me.ItemModel.ExamSessionGrade
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' Same guard as the other setters: no ItemModel means the assignment, notifications
            ' and modified flags are all skipped.
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Nullable(Of Guid) = Me.ItemModel.ExamSessionGrade
            ' Only ExamSessionGrade and its _Visible companion are re-notified, as visibility in
            ' Edit mode depends on HasValue.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.ExamSessionGrade, value, "ExamSessionGrade") Then
                Me.RaisePropertyChanged("ExamSessionGrade")
                Me.RaisePropertyChanged("ExamSessionGrade_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamSessionGrade", before, True)
        End Set
    End Property

    Public ReadOnly Property ExamSessionGrade_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade", s) = False Then
                Return XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for ExamSessionGrade; unchecking clears the Guid, while checking stores nothing
    ''' here, so the getter stays False until a grade is assigned elsewhere.
    ''' </summary>
    Public Property ExamSessionGrade_IsChecked As Boolean
        Get
            Return Me.ExamSessionGrade.HasValue
        End Get
        Set(value As Boolean)
            ' Old HasValue is recorded first so PropertyModified receives the state from before
            ' any clearing.
            Dim before As Boolean = Me.ExamSessionGrade.HasValue
            If value = False Then
                Me.ExamSessionGrade = Nothing
            End If
            ' Raised even when value is True and nothing changed, so the bound checkbox re-reads
            ' HasValue and shows unchecked again while no grade is set.
            Me.RaisePropertyChanged("ExamSessionGrade_IsChecked")
            Me.RaisePropertyChanged("ExamSessionGrade_Visible")
            Me.PropertyModified("ExamSessionGrade_IsChecked", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Same override-then-ViewMode rule as ExamCentre_Visible, keyed on "ExamSessionGrade".
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Edit mode hides the field while no grade is set; other modes always
                            ' show it.
                            If Me.ExamSessionGrade.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the "ExamSessionGrade_ToolTip" language entry when the
    ''' hook returns "" or Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("ExamSessionGrade")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ExamSessionGrade_ToolTip", "Enter Exam Session Grade")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid link to an exam session time slot, paired with the
    ''' ExamSessionTimeSlot_ExamSessionTimeSlotLK selection.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "ExamSessionTimeSlot")>
    Public Property ExamSessionTimeSlot As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel Is Nothing Then
                Return Nothing
            End If

            If Me.ItemModel.ExamSessionTimeSlot.HasValue() = True Then
                Return Me.ItemModel.ExamSessionTimeSlot
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Nullable(Of Guid) = Me.ItemModel.ExamSessionTimeSlot
            ' On a real change the value, its visibility and the
            ' ExamSessionTimeSlot_ExamSessionTimeSlotLK selection are all re-notified, because
            ' each is read from this Guid.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.ExamSessionTimeSlot, value, "ExamSessionTimeSlot") Then
                Me.RaisePropertyChanged("ExamSessionTimeSlot")
                Me.RaisePropertyChanged("ExamSessionTimeSlot_Visible")
                Me.RaisePropertyChanged("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ExamSessionTimeSlot", before, True)
        End Set
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot", s) = False Then
                Return XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for ExamSessionTimeSlot; only the unchecked path changes data, by assigning Nothing
    ''' through the full setter.
    ''' </summary>
    Public Property ExamSessionTimeSlot_IsChecked As Boolean
        Get
            Return Me.ExamSessionTimeSlot.HasValue
        End Get
        Set(value As Boolean)
            Dim before As Boolean = Me.ExamSessionTimeSlot.HasValue
            ' Clearing goes through the ExamSessionTimeSlot setter, so the lookup notification,
            ' modified flags and PropertyModified for the Guid all fire before the checkbox's own
            ' PropertyModified.
            If value = False Then
                Me.ExamSessionTimeSlot = Nothing
            End If
            Me.RaisePropertyChanged("ExamSessionTimeSlot_IsChecked")
            Me.RaisePropertyChanged("ExamSessionTimeSlot_Visible")
            Me.PropertyModified("ExamSessionTimeSlot_IsChecked", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Override-then-ViewMode visibility for the time slot, hidden in Edit mode while it is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            If Me.ExamSessionTimeSlot.HasValue = False Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "ExamSessionTimeSlot_ToolTip" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("ExamSessionTimeSlot")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ExamSessionTimeSlot_ToolTip", "Enter Exam Session Time Slot")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Free-text field whose VSEditor attribute sets MaxLength to 10000; this property itself does
    ''' not enforce that limit.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "Experience", MaxLength:=10000)>
    Public Property Experience As System.String
        Get
            ' Design mode shows a placeholder text in place of reading ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return "(Experience Value)"
            End If

            If Me.ItemModel Is Nothing Then
                Return Nothing
            End If

            Return Me.ItemModel.Experience
        End Get
        Set(ByVal value As System.String)
            If Me.ItemModel Is Nothing Then Return
            ' A Nothing assignment is ignored outright, with no notification and no modified flag,
            ' so the text can be emptied only by assigning "".
            If value Is Nothing Then Return
            Dim before As System.String = Me.ItemModel.Experience
            ' String equality inside ChangePropertyValue decides whether the notification fires;
            ' the modified bookkeeping below runs regardless.
            If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Experience, value, "Experience") Then
                Me.RaisePropertyChanged("Experience")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Experience", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "Experience" language entry when the hook returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property Experience_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("Experience", s) = False Then
                Return XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Visibility for Experience; its emptiness test is textual rather than HasValue based.
    ''' </summary>
    Public ReadOnly Property Experience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Because VB compares Nothing equal to "", a missing ItemModel, a
                            ' Nothing value and an empty string all hide the field in Edit mode.
                            If Me.Experience = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "Experience_ToolTip" language entry.
    ''' </summary>
    Public ReadOnly Property Experience_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("Experience")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("Experience_ToolTip", "Enter Experience")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Display string for GoodsValue; UserGetFormattedValue can supply it, otherwise the value is
    ''' formatted as currency.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("GoodsValue", s) = False Then
                ' "{0:c}" uses the current culture's currency pattern, so 1234.5 becomes 1,234.50
                ' with that culture's symbol and separators.
                Return String.Format("{0:c}", Me.GoodsValue)
            End If
            Return s
        End Get

    End Property

    ''' <summary>
    ''' Decimal amount with no null state; zero doubles as "empty" for the Edit-mode visibility
    ''' rule.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "GoodsValue")>
    Public Property GoodsValue As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If Me.ItemModel Is Nothing Then
                ' Returning Nothing from a Decimal property yields 0 in VB, so a missing ItemModel
                ' reads as a zero amount.
                Return Nothing
            End If

            Return Me.ItemModel.GoodsValue
        End Get
        Set(ByVal value As System.Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Decimal = Me.ItemModel.GoodsValue
            If Me.ChangePropertyValue(Of System.Decimal)(Me.ItemModel.GoodsValue, value, "GoodsValue") Then
                Me.RaisePropertyChanged("GoodsValue")
                ' GoodsValue_Formatted is re-notified because its text is computed from this
                ' value.
                Me.RaisePropertyChanged("GoodsValue_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("GoodsValue", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "GoodsValue" language entry when the hook declines.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("GoodsValue", s) = False Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Override-then-ViewMode visibility for GoodsValue.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a zero amount hides the field; 0.01 or any negative
                            ' amount keeps it visible.
                            If Me.GoodsValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "GoodsValue_ToolTip" language entry.
    ''' </summary>
    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("GoodsValue")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag on the booking line; False is both its default and its design-mode value.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "HireRequired")>
    Public Property HireRequired As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If Me.ItemModel Is Nothing Then
                ' Nothing converts to False for a Boolean, so a missing ItemModel reads as not
                ' required.
                Return Nothing
            End If

            Return Me.ItemModel.HireRequired
        End Get
        Set(ByVal value As System.Boolean)
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Boolean = Me.ItemModel.HireRequired
            ' Only HireRequired itself is re-notified; none of its companions depend on the value.
            If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.HireRequired, value, "HireRequired") Then
                Me.RaisePropertyChanged("HireRequired")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("HireRequired", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "HireRequired" language entry.
    ''' </summary>
    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("HireRequired", s) = False Then
                Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' A Boolean has no empty state, so once the user hook returns Notspecified the field is shown
    ''' in every ViewMode.
    ''' </summary>
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so the ViewMode value does not change
                    ' the result here.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "HireRequired_ToolTip" language entry.
    ''' </summary>
    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("HireRequired")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("HireRequired_ToolTip", "Enter Hire Required")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Currency text for InitialPayment, with UserGetFormattedValue taking precedence over the
    ''' default format.
    ''' </summary>
    Public ReadOnly Property InitialPayment_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("InitialPayment", s) = False Then
                ' Culture-dependent currency formatting; for example 250 is shown as 250.00 with
                ' the current currency symbol.
                Return String.Format("{0:c}", Me.InitialPayment)
            End If
            Return s
        End Get

    End Property

    ''' <summary>
    ''' Decimal initial payment; zero is treated as unset by the Edit-mode visibility rule.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "InitialPayment")>
    Public Property InitialPayment As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If Me.ItemModel Is Nothing Then
                ' Converts to 0 for a Decimal, so with no ItemModel the amount and its formatted
                ' text both show zero.
                Return Nothing
            End If

            Return Me.ItemModel.InitialPayment
        End Get
        Set(ByVal value As System.Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Decimal = Me.ItemModel.InitialPayment
            ' The formatted companion is refreshed together with the amount so the displayed
            ' currency string does not go stale.
            If Me.ChangePropertyValue(Of System.Decimal)(Me.ItemModel.InitialPayment, value, "InitialPayment") Then
                Me.RaisePropertyChanged("InitialPayment")
                Me.RaisePropertyChanged("InitialPayment_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("InitialPayment", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "InitialPayment" language entry.
    ''' </summary>
    Public ReadOnly Property InitialPayment_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("InitialPayment", s) = False Then
                Return XperiosLanguage.GetLanguageString("InitialPayment", "Initial Payment")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Override-then-ViewMode visibility for InitialPayment.
    ''' </summary>
    Public ReadOnly Property InitialPayment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InitialPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' A zero payment is hidden in Edit mode and shown in every other mode.
                            If Me.InitialPayment = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "InitialPayment_ToolTip" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property InitialPayment_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("InitialPayment")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("InitialPayment_ToolTip", "Enter Initial Payment")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Boolean over-capacity flag stored on ItemModel, read and written like HireRequired.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "IsOverCapacity")>
    Public Property IsOverCapacity As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If Me.ItemModel Is Nothing Then
                ' Nothing becomes False for a Boolean, so a line without ItemModel reports not
                ' over capacity.
                Return Nothing
            End If

            Return Me.ItemModel.IsOverCapacity
        End Get
        Set(ByVal value As System.Boolean)
            ' Setting the flag follows the shared write sequence: guard, compare, notify on
            ' change, then unconditional modified flags.
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Boolean = Me.ItemModel.IsOverCapacity
            If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.IsOverCapacity, value, "IsOverCapacity") Then
                Me.RaisePropertyChanged("IsOverCapacity")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("IsOverCapacity", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "IsOverCapacity" language entry.
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("IsOverCapacity", s) = False Then
                Return XperiosLanguage.GetLanguageString("IsOverCapacity", "Is Over Capacity")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Shown whenever the user hook returns Notspecified, since a Boolean cannot be empty.
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsOverCapacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Single Case Else branch: every ViewMode gives the same result.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "IsOverCapacity_ToolTip" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property IsOverCapacity_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("IsOverCapacity")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("IsOverCapacity_ToolTip", "Enter Is Over Capacity")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Currency text for LeadDelegateCost, with UserGetFormattedValue taking precedence.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("LeadDelegateCost", s) = False Then
                ' Formats the amount with the culture's currency pattern, e.g. 99.9 as 99.90 plus
                ' symbol.
                Return String.Format("{0:c}", Me.LeadDelegateCost)
            End If
            Return s
        End Get

    End Property

    ''' <summary>
    ''' Decimal cost value; zero counts as unset for Edit-mode visibility.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "LeadDelegateCost")>
    Public Property LeadDelegateCost As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If Me.ItemModel Is Nothing Then
                ' Nothing converts to 0 for a Decimal, so a missing ItemModel shows a zero cost.
                Return Nothing
            End If

            Return Me.ItemModel.LeadDelegateCost
        End Get
        Set(ByVal value As System.Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Decimal = Me.ItemModel.LeadDelegateCost
            ' The formatted companion is re-notified with the amount because it is computed from
            ' it.
            If Me.ChangePropertyValue(Of System.Decimal)(Me.ItemModel.LeadDelegateCost, value, "LeadDelegateCost") Then
                Me.RaisePropertyChanged("LeadDelegateCost")
                Me.RaisePropertyChanged("LeadDelegateCost_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("LeadDelegateCost", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "LeadDelegateCost" language entry.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("LeadDelegateCost", s) = False Then
                Return XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Override-then-ViewMode visibility for LeadDelegateCost.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Zero cost is hidden in Edit mode; any non-zero cost, including
                            ' negative, is shown.
                            If Me.LeadDelegateCost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "LeadDelegateCost_ToolTip" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("LeadDelegateCost")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("LeadDelegateCost_ToolTip", "Enter Lead Delegate Cost")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Integer quantity stored on ItemModel; the design-mode value is a constant so the designer
    ''' shows a visible non-zero field.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "LeadDelegateQty")>
    Public Property LeadDelegateQty As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If Me.ItemModel Is Nothing Then
                ' Nothing converts to 0 for an Int32, so a missing ItemModel reads as quantity 0.
                Return Nothing
            End If

            Return Me.ItemModel.LeadDelegateQty
        End Get
        Set(ByVal value As System.Int32)
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Int32 = Me.ItemModel.LeadDelegateQty
            ' Only the quantity itself is re-notified; no formatted or lookup companion depends on
            ' it.
            If Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.LeadDelegateQty, value, "LeadDelegateQty") Then
                Me.RaisePropertyChanged("LeadDelegateQty")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("LeadDelegateQty", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "LeadDelegateQty" language entry.
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("LeadDelegateQty", s) = False Then
                Return XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Override-then-ViewMode visibility for LeadDelegateQty.
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeadDelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Edit mode hides a quantity of 0; 1 or more, or any negative count,
                            ' stays visible.
                            If Me.LeadDelegateQty = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, falling back to the "LeadDelegateQty_ToolTip" language
    ''' entry.
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_ToolTip As String
        Get
            Dim s As String = ""
            s = Me.UserDefinedToolTip("LeadDelegateQty")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("LeadDelegateQty_ToolTip", "Enter Lead Delegate Qty")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid link to a ledger code, with the same Nothing-means-unset behaviour as the
    ''' other Guid links here.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblBookingLine", "LedgerCode")>
    Public Property LedgerCode As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Me.ItemModel Is Nothing Then
                Return Nothing
            End If

            ' Yields the stored Guid when present and Nothing otherwise.
            If Me.ItemModel.LedgerCode.HasValue() = True Then
                Return Me.ItemModel.LedgerCode
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            If Me.ItemModel Is Nothing Then Return
            Dim before As System.Nullable(Of Guid) = Me.ItemModel.LedgerCode
            ' LedgerCode_Visible is re-notified with the value because visibility is expected to
            ' follow whether a code is set.
            If Me.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
                Me.RaisePropertyChanged("LedgerCode")
                Me.RaisePropertyChanged("LedgerCode_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("LedgerCode", before, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption from UserGetLabelDsc, or the "LedgerCode" language entry.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("LedgerCode", s) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view over LedgerCode, derived from HasValue just like the other _IsChecked
    ''' properties.
    ''' </summary>
    Public Property LedgerCode_IsChecked As Boolean
        Get
            Return Me.LedgerCode.HasValue
        End Get
        Set(value As Boolean)
            Dim before As Boolean = Me.LedgerCode.HasValue
            ' Unchecking clears the code through the LedgerCode setter, with its modified flags;
            ' checking alone stores nothing, so the getter stays False until a code is assigned.
            If value = False Then
                Me.LedgerCode = Nothing
            End If
            ' Always raised so the checkbox re-reads HasValue; then PropertyModified receives the
            ' checked state from before this call.
            Me.RaisePropertyChanged("LedgerCode_IsChecked")
            Me.RaisePropertyChanged("LedgerCode_Visible")
            Me.PropertyModified("LedgerCode_IsChecked", before, True)
        End Set
    End Property

#End Region

End Class
