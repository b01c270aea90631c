' Exposes part of a tuition applicant record to a data-bound form, one field at a time. Each value
' property reads from ItemModel when one is attached, otherwise from LKTuitionApplicantViewModel
' through GetValue, and returns fixed placeholders in design mode. Setters write only to ItemModel
' through ChangePropertyValue, then mark the model, this view model and (when attached) the parent
' collection as modified and report the old value to PropertyModified. Companion _Label, _Visible,
' _ToolTip and _Formatted properties apply per-field user overrides first and fall back to
' language strings or built-in formats. _IsChecked properties let a check box create or clear an
' optional value.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Check box for the optional date: checked means the date has a value. Setting it to True
    ''' always stores today's date, even if a date was already present, so re-checking replaces an
    ''' existing date.
    ''' </summary>
    Public Overrides Property LeaveRequestNotificationDate_IsChecked As Boolean
        Get
            Return LeaveRequestNotificationDate.HasValue
        End Get
        Set(value As Boolean)
            ' Holds the checked state from before the change, so PropertyModified can be given the
            ' prior value.
            Dim _Modified As Boolean = LeaveRequestNotificationDate.HasValue

            ' Date.Now.Date drops the time part. CType(Nothing, Date?) is needed so that both
            ' branches of If are Date? and False yields a real null rather than Date's default
            ' value.
            Me.LeaveRequestNotificationDate = If(value, Date.Now.Date, CType(Nothing, Date?))

            RaisePropertyChanged("LeaveRequestNotificationDate_IsChecked")
            ' Auto-mode visibility depends on whether the date has a value, so bound visibility
            ' must be re-read after the toggle.
            RaisePropertyChanged("LeaveRequestNotificationDate_Visible")

            PropertyModified(Of Boolean)("LeaveRequestNotificationDate_IsChecked", _Modified, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility comes from the user setting for the field. Default mode hides it and visible mode
    ''' shows it. Auto mode shows it in any view mode except edit mode, and in edit mode only while
    ''' the date has a value. Any unrecognised setting hides it.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, LeaveRequestNotificationDate.HasValue, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence. Only an empty result falls back to the
            ' language string, with an English default.
            Dim ToolTip As String = UserDefinedToolTip("LeaveRequestNotificationDate")

            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "The date a leave request was made")
            End If

            Return ToolTip
        End Get
    End Property


    Public Overrides ReadOnly Property LedgerCode_Label As String
        Get
            ' When UserGetLabelDsc returns False, the label is looked up in XperiosLanguage under
            ' the field key, with the English default text.
            Dim Label As String = "" : If UserGetLabelDsc("LedgerCode", Label) = False Then Label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Checked means LedgerCode has a value. Unchecking clears it. Checking picks the first
    ''' available ledger code lookup rather than leaving the choice blank.
    ''' </summary>
    Public Overrides Property LedgerCode_IsChecked As Boolean
        Get
            Return LedgerCode.HasValue
        End Get
        Set(value As Boolean)
            Dim _Modified As Boolean = LedgerCode.HasValue

            If value = False Then
                Me.LedgerCode = Nothing
            Else
                ' With no lookup entries there is nothing to select. The user gets a message and
                ' nothing is assigned, so LedgerCode keeps its previous state.
                If AvailableLedgerCodeLK.Count = 0 Then
                    DisplayMessage($"Select {LedgerCode_Label}", $"No 'Ledger Codes' found. Please close this form and define at least one 'Ledger Code' in order to select this option")
                Else
                    ' Assignment goes through LedgerCode_LedgerCodeLK rather than LedgerCode
                    ' directly. Re-checking an already checked box resets the selection to the
                    ' first entry.
                    LedgerCode_LedgerCodeLK = AvailableLedgerCodeLK(0)
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
            End If

            ' Raised even when nothing was assigned, so a bound check box re-reads the getter,
            ' which still reflects LedgerCode.HasValue.
            RaisePropertyChanged("LedgerCode_IsChecked")
            RaisePropertyChanged("LedgerCode_Visible")

            PropertyModified(Of Boolean)("LedgerCode_IsChecked", _Modified, True)
        End Set
    End Property

    ''' <summary>
    ''' Same visibility rules as the other fields: in auto mode within edit mode, the field shows
    ''' only when LedgerCode has a value.
    ''' </summary>
    Public Overrides ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, LedgerCode.HasValue, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property LedgerCode_ToolTip As String
        Get
            ' The second statement assigns "" to an already empty string, so the result is exactly
            ' what UserDefinedToolTip returned; there is no language fallback for this field.
            Dim ToolTip As String = UserDefinedToolTip("LedgerCode") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            ' Without a user format, "{0:c}" renders the amount as currency in the current thread
            ' culture; for example, 12.5 becomes "$12.50" under an en-US culture.
            Dim FormattedValue As String = "" : If UserGetFormattedValue("MultiDiscount", FormattedValue) = False Then FormattedValue = String.Format("{0:c}", Me.MultiDiscount)
            Return FormattedValue
        End Get
    End Property

    Public Overrides Property MultiDiscount As Decimal
        Get
            ' Design mode returns a fixed sample value so designers show something without a
            ' model.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then Return ItemModel.MultiDiscount
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
            ' Return Nothing in a Decimal property yields 0, so with neither a model nor a lookup
            ' view model the discount reads as zero.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Without an ItemModel the assignment is silently dropped; the lookup view model is
            ' only ever read, never written.
            If Not ItemModel Is Nothing Then
                ' Captures the value before the change for the PropertyModified report.
                Dim _Modified As Decimal = ItemModel.MultiDiscount

                ' Notifications for the value and its formatted text are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    RaisePropertyChanged("MultiDiscount")
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If

                ' Marking the model and the modified flags happens whether or not
                ' ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()

                ' The parent collection is flagged only when this item is attached to it.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Decimal)("MultiDiscount", _Modified, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("MultiDiscount", Label) = False Then Label = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' In auto mode within edit mode, a zero discount is hidden; every other view
                    ' mode shows it.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, MultiDiscount <> 0, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiDiscount") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property MultiDiscountType_Formatted As String
        Get
            ' Starts empty, so the empty string is the result whenever no user format is supplied.
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("MultiDiscountType", FormattedValue) = False Then
                ' The Select has only a Case Else branch, so every type value formats as "" unless
                ' UserGetFormattedValue returns True.
                Select Case Me.MultiDiscountType

                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    Public Overrides Property MultiDiscountType As String
        Get
            ' Design mode returns a readable placeholder string instead of model data.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.MultiDiscountType
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no change, no modified flags, no
            ' PropertyModified call. An empty string is still stored.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim _Modified As String = ItemModel.MultiDiscountType

                    If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                        RaisePropertyChanged("MultiDiscountType")
                        RaisePropertyChanged("MultiDiscountType_Formatted")
                    End If

                    ItemModel.MarkAsModified()

                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(Of String)("MultiDiscountType", _Modified, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("MultiDiscountType", Label) = False Then Label = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' VB treats Nothing as equal to "", so in auto edit mode both a missing and an
                    ' empty type hide the field.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, MultiDiscountType <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiDiscountType") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            ' "{0}" uses Single's default text form under the current culture; for example, 2.5
            ' becomes "2.5" with a period decimal separator.
            Dim FormattedValue As String = "" : If UserGetFormattedValue("MultiDiscountValue", FormattedValue) = False Then FormattedValue = String.Format("{0}", Me.MultiDiscountValue)
            Return FormattedValue
        End Get
    End Property

    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then Return ItemModel.MultiDiscountValue
            ' Reads the lookup view model as Single, matching the property type so GetValue's
            ' result needs no conversion.
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
            ' Return Nothing in a Single property yields 0.
            Return Nothing
        End Get
        Set(value As Single)
            ' Like the other value-type setters, there is no Nothing guard; the only condition is
            ' that ItemModel exists.
            If Not ItemModel Is Nothing Then
                Dim _Modified As Single = ItemModel.MultiDiscountValue

                If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    RaisePropertyChanged("MultiDiscountValue")
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Single)("MultiDiscountValue", _Modified, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("MultiDiscountValue", Label) = False Then Label = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' A value of exactly 0 is hidden in auto edit mode; any non-zero value,
                    ' including negatives, is shown.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, MultiDiscountValue <> 0, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("MultiDiscountValue") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.Narrative
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("Narrative")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so callers clear the narrative by assigning "", not Nothing.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim _Modified As String = ItemModel.Narrative

                    ' No _Formatted property exists for this field, so only the value notification
                    ' is raised.
                    If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                        RaisePropertyChanged("Narrative")
                    End If

                    ItemModel.MarkAsModified()

                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(Of String)("Narrative", _Modified, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("Narrative", Label) = False Then Label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' Nothing and "" compare equal in VB, so an unset narrative is hidden in auto
                    ' edit mode.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, Narrative <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Narrative") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public Overrides Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.Notes
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set(value As String)
            ' Same rule as the other string setters: only non-Nothing values reach the model.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim _Modified As String = ItemModel.Notes

                    If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                        RaisePropertyChanged("Notes")
                    End If

                    ItemModel.MarkAsModified()

                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(Of String)("Notes", _Modified, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("Notes", Label) = False Then Label = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return Label
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' Shown in auto edit mode only when the notes are non-empty; shown in every
                    ' other view mode.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, Notes <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Notes") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property OfferDate_Formatted As String
        Get
            ' Without a user format, a missing date gives an empty string. A present date uses the
            ' UI culture for the month abbreviation, with a two-digit day, month name and
            ' two-digit year.
            Dim FormattedValue As String = "" : If UserGetFormattedValue("OfferDate", FormattedValue) = False Then If Me.OfferDate.HasValue = True Then FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OfferDate.Value)
            Return FormattedValue
        End Get
    End Property

    Public Overrides Property OfferDate As Date?
        Get
            ' CDate parses the fixed design-time string using the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns the model's nullable date as is; a missing date stays Nothing rather than
            ' becoming a default Date.
            If Not ItemModel Is Nothing Then Return If(ItemModel.OfferDate.HasValue, ItemModel.OfferDate, Nothing)
            ' The lookup view model is read as Date? so a missing value stays null.
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Date?)("OfferDate")
            Return Nothing
        End Get
        Set(value As Date?)
            ' Unlike the string setters, Nothing is accepted here, because Nothing is how the date
            ' is cleared, including from OfferDate_IsChecked.
            If Not ItemModel Is Nothing Then
                Dim _Modified As Date? = ItemModel.OfferDate

                If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    ' The Visible notification is part of the change set because auto-mode
                    ' visibility depends on OfferDate.HasValue.
                    RaisePropertyChanged("OfferDate_Visible")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Date?)("OfferDate", _Modified, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim Label As String = "" : If UserGetLabelDsc("OfferDate", Label) = False Then Label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Check box over the optional offer date; the getter reads OfferDate, which in design mode
    ''' always has a value.
    ''' </summary>
    Public Overrides Property OfferDate_IsChecked As Boolean
        Get
            Return OfferDate.HasValue
        End Get
        Set(value As Boolean)
            Dim _Modified As Boolean = OfferDate.HasValue

            ' Goes through the OfferDate setter, so without an ItemModel the toggle changes
            ' nothing, though notifications and PropertyModified still run.
            Me.OfferDate = If(value, Date.Now.Date, CType(Nothing, Date?))

            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")

            ' Reports the prior checked state, separately from the OfferDate report made inside
            ' the setter.
            PropertyModified(Of Boolean)("OfferDate_IsChecked", _Modified, True)
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' In auto edit mode the field is shown only once an offer date exists.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, OfferDate.HasValue, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            ' No language fallback: an empty user tooltip stays empty.
            Dim ToolTip As String = UserDefinedToolTip("OfferDate") : If ToolTip = "" Then ToolTip = ""
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblTuitionApplicant and OfferDetails and sets MaxLength to 1000. Unlike
    ''' the other fields, this property and its companions are declared without Overrides.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTuitionApplicant", "OfferDetails", MaxLength:=1000)>
    Public Property OfferDetails As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferDetails Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.OfferDetails
            ' Falls back to the lookup view model under the same field key when no ItemModel is
            ' attached.
            If Not LKTuitionApplicantViewModel Is Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("OfferDetails")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored. The setter itself does not enforce the 1000-character figure
            ' from the attribute.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim _Modified As String = ItemModel.OfferDetails

                    If ChangePropertyValue(ItemModel.OfferDetails, value, "OfferDetails") Then
                        RaisePropertyChanged("OfferDetails")
                    End If

                    ' Runs even when ChangePropertyValue finds the value unchanged, so assigning
                    ' the same text still marks the record as modified.
                    ItemModel.MarkAsModified()

                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(Of String)("OfferDetails", _Modified, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OfferDetails_Label As String
        Get
            ' Label resolution matches the other fields: the user label first, then the language
            ' string "Offer Details".
            Dim Label As String = "" : If UserGetLabelDsc("OfferDetails", Label) = False Then Label = XperiosLanguage.GetLanguageString("OfferDetails", "Offer Details")
            Return Label
        End Get
    End Property

    Public ReadOnly Property OfferDetails_Visible As Boolean
        Get
            ' There is no _ToolTip or _Formatted companion for this field; only the label and
            ' visibility are provided.
            Select Case UserCodeCheckVisibility("OfferDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultMode
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseVisibleMode
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseAutoMode
                    ' In auto edit mode, Nothing and "" both hide the details, since VB compares
                    ' Nothing equal to "".
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode, OfferDetails <> "", True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
