' Adds the data-bound field properties of the audition applicant view model: leave details,
' narrative, pupil, reason, remission, status, subsidy, tags and VAT code. Each value getter
' returns a fixed sample in design mode, otherwise reads ItemModel, and if there is no ItemModel
' it falls back to LKAuditionApplicantViewModel.GetValue keyed by the field name. Each setter
' writes through ChangePropertyValue and raises change notifications for the field and any
' dependent properties when that call returns True. It then always flags the model, the view model
' and, when attached, the parent collection as modified, and calls PropertyModified with the old
' value. Label and tooltip getters prefer user-defined text and fall back to language strings.
' Visibility getters turn UserCodeCheckVisibility results into booleans.
Imports Tortenix.TortenixCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel
    ''' <summary>
    ''' The setter ignores Nothing, so a binding can never store Nothing here, but an empty string
    ''' is accepted and stored. The getter checks design mode first, then ItemModel, then the lookup
    ''' view model, and returns Nothing if none applies.
    ''' </summary>
    Public Overrides Property LeaveReasonInfo As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            ' With no ItemModel the assignment is dropped silently, even when the getter is
            ' showing a value from LKAuditionApplicantViewModel, so such a row is effectively
            ' read-only through this property.
            If ItemModel Is Nothing Then Exit Property

            ' Must be read before ChangePropertyValue runs; afterwards ItemModel already holds the
            ' new value, and PropertyModified would receive that instead of the old one.
            Dim PreviousValue As String = ItemModel.LeaveReasonInfo
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                ' Raised only when ChangePropertyValue returns True, so assigning an equal value
                ' sends no notification to bound controls.
                RaisePropertyChanged("LeaveReasonInfo")
            End If
            ' The dirty flags below sit outside the If, so even assigning the same value marks the
            ' model and this view model as modified, and the collection too when attached.
            ItemModel.MarkAsModified()
            ' ParentCollection is used only while Attached; a detached view model flags itself and
            ' its model but touches no collection.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' Called last, after the model, notifications and dirty flags are updated, so handlers
            ' find the new value in ItemModel and receive the old one as an argument; every setter
            ' in this class passes True here.
            PropertyModified("LeaveReasonInfo", PreviousValue, True)
        End Set
        Get
            ' The design-mode placeholder is checked before ItemModel, so in the designer it
            ' appears even when a model is present.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveReasonInfo
            Else
                ' Parsed as (LKAuditionApplicantViewModel Is Nothing) = False, that is IsNot
                ' Nothing, because Is and = share precedence and evaluate left to right. The
                ' lookup key is the literal field name, so renaming the property means changing
                ' this string as well.
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            End If
            ' Reached only when neither ItemModel nor the lookup view model exists; callers must
            ' handle Nothing.
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            ' Starts empty; when UserGetLabelDsc returns True, the text it put into Label is
            ' returned as is.
            Dim Label = ""
            If UserGetLabelDsc("LeaveReasonInfo", Label) Then
                Return Label
            End If
            ' Reached only when no user label exists; the language key is the bare field name, the
            ' same string passed to UserGetLabelDsc above.
            Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            ' VB's = treats a Nothing string as equal to "", so the next line falls back to the
            ' language string whether UserDefinedToolTip returns Nothing or empty text.
            Dim Tooltip As String = UserDefinedToolTip("LeaveReasonInfo")
            ' Tooltip keys add "_ToolTip" to the field name, e.g. "LeaveReasonInfo_ToolTip", which
            ' keeps them apart from the label key "LeaveReasonInfo".
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string properties, this setter has no guard against Nothing, so assigning Nothing
    ''' clears the stored date and still runs the change and dirty-flag steps.
    ''' </summary>
    Public Overrides Property LeaveRequestDate As Nullable(Of Date)
        Set(value As Nullable(Of Date))
            'Do not execute set method if the DataContext is null
            If ItemModel Is Nothing Then Exit Property

            ' Captured as a Nullable so that a previously empty date reaches PropertyModified as
            ' Nothing rather than a default date.
            Dim PreviousValue As Nullable(Of Date) = ItemModel.LeaveRequestDate
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                RaisePropertyChanged("LeaveRequestDate")
                ' Bindings to the formatted text and the visibility of this date are told to
                ' re-read together with the date itself; without these calls they would keep
                ' showing the previous date.
                RaisePropertyChanged("LeaveRequestDate_Formatted")
                RaisePropertyChanged("LeaveRequestDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("LeaveRequestDate", PreviousValue, True)
        End Set
        Get
            ' Fixed sample date, returned in design mode ahead of any model lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestDate
            Else
                ' Same fallback as the string fields, but GetValue is asked for a Nullable(Of
                ' Date) under the key "LeaveRequestDate".
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Date))("LeaveRequestDate")
            End If
            ' In a Nullable(Of Date) property, Return Nothing yields a null value, not
            ' Date.MinValue.
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("LeaveRequestDate", Label) Then
                Return Label
            End If
            ' Example: with no user label, the key "LeaveRequestDate" is looked up with the spaced
            ' text "Leave Request Date" as the other argument.
            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("LeaveRequestDate")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Same write-through pattern as LeaveReasonInfo. Four strings must stay in step on any rename:
    ''' the notification name, the PropertyModified name, the lookup key and the language keys.
    ''' </summary>
    Public Overrides Property LeaveRequestInfo As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As String = ItemModel.LeaveRequestInfo
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                RaisePropertyChanged("LeaveRequestInfo")
            End If
            ' Marks the model dirty even when ChangePropertyValue found no difference, matching
            ' every other setter here.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("LeaveRequestInfo", PreviousValue, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("LeaveRequestInfo", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("LeaveRequestInfo")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Narrative notifies only itself; no formatted, visibility or lookup companion is refreshed
    ''' when it changes.
    ''' </summary>
    Public Overrides Property Narrative As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' The old text is kept for PropertyModified, because ChangePropertyValue replaces the
            ' model value.
            Dim PreviousValue As String = ItemModel.Narrative
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                RaisePropertyChanged("Narrative")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Narrative", PreviousValue, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("Narrative")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Narrative", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Narrative")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid setter: Nothing is accepted and clears the pupil reference, after which the
    ''' dependent visibility and lookup bindings re-read.
    ''' </summary>
    Public Overrides Property PupilID As Nullable(Of Guid)
        Set(value As Nullable(Of Guid))
            'Do not execute set method if the DataContext is null
            If ItemModel Is Nothing Then Exit Property

            ' Held as Nullable(Of Guid), so an unset pupil is reported to PropertyModified as
            ' Nothing.
            Dim PreviousValue As Nullable(Of Guid) = ItemModel.PupilID
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                ' Both the visibility and the PupilLK lookup depend on the ID, so they are
                ' refreshed with it.
                RaisePropertyChanged("PupilID_Visible")
                RaisePropertyChanged("PupilID_PupilLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("PupilID", PreviousValue, True)
        End Set
        Get
            ' Design mode returns a constant Guid parsed from text instead of reading any model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            Else
                ' Lookup fallback typed as Nullable(Of Guid) under the key "PupilID".
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("PupilID")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("PupilID", Label) Then
                Return Label
            End If
            ' Display fallback "Pupil ID" differs from the key "PupilID", so translations are
            ' found by key, not by the shown text.
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property
    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("PupilID")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Reason uses the string pattern: a Nothing assignment is ignored and only "Reason" itself is
    ''' notified.
    ''' </summary>
    Public Overrides Property Reason As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As String = ItemModel.Reason
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Reason, value, "Reason") Then
                RaisePropertyChanged("Reason")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Reason", PreviousValue, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Reason
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("Reason")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Reason_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Reason", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Reason", "Reason")
        End Get
    End Property
    Public Overrides ReadOnly Property Reason_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Reason")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Remission refreshes its visibility and its lookup along with the value, like PupilID and
    ''' Subsidy.
    ''' </summary>
    Public Overrides Property Remission As Nullable(Of Guid)
        Set(value As Nullable(Of Guid))
            'Do not execute set method if the DataContext is null
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As Nullable(Of Guid) = ItemModel.Remission
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                RaisePropertyChanged("Remission")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Remission_RemissionLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Remission", PreviousValue, True)
        End Set
        Get
            ' Design-time constant Guid, the same one returned by the other Guid fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Remission
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("Remission")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Remission", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property
    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Remission")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Status is a string, so a Nothing assignment is ignored, but any other text, including empty,
    ''' is stored without validation here.
    ''' </summary>
    Public Overrides Property Status As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As String = ItemModel.Status
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                ' Only the formatted status is refreshed. The per-status visibility flags below
                ' read fixed user-code keys and never the Status value, so they need no
                ' notification.
                RaisePropertyChanged("Status_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Status", PreviousValue, True)
        End Set
        Get
            ' Design mode shows a one-letter sample status rather than any model value.
            If Bootstrapper.IsDesignMode Then Return "A"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Status", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    ''' <summary>
    ''' Each status option's visibility comes from UserCodeCheckVisibility under "Status_" plus the
    ''' option name. Hide gives False, while Show and Notspecified both give True, so options are
    ''' visible unless user code hides them.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for an enum value outside Hide, Show and Notspecified, which hides the
            ' option.
            Return False
        End Get
    End Property
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same mapping for the TransferEvent option under the key "Status_TransferEvent".
    ''' </summary>
    Public ReadOnly Property Status_TransferEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_TransferEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Status_TransferGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_TransferGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same mapping for the Invited option; Notspecified keeps it visible.
    ''' </summary>
    Public ReadOnly Property Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Invited")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same mapping under "Status_RequestedCancellation"; this key is separate from
    ''' "Status_Cancelled", so the two options can be hidden independently.
    ''' </summary>
    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same mapping for the TransferStudy option, the last of the per-status visibility flags.
    ''' </summary>
    Public ReadOnly Property Status_TransferStudy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_TransferStudy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Example: if UserDefinedToolTip("Status") returns "", the result is the language string for
    ''' "Status_ToolTip" with "Enter Status" as the other argument.
    ''' </summary>
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Status")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Subsidy follows the nullable Guid pattern: Nothing clears it, and the value, visibility and
    ''' lookup bindings are all notified.
    ''' </summary>
    Public Overrides Property Subsidy As Nullable(Of Guid)
        Set(value As Nullable(Of Guid))
            'Do not execute set method if the DataContext is null
            If ItemModel Is Nothing Then Exit Property

            ' Read before the write so PropertyModified receives the pre-change Guid.
            Dim PreviousValue As Nullable(Of Guid) = ItemModel.Subsidy
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") Then
                RaisePropertyChanged("Subsidy")
                RaisePropertyChanged("Subsidy_Visible")
                RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Subsidy", PreviousValue, True)
        End Set
        Get
            ' Design-mode constant Guid, bypassing ItemModel and the lookup view model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Subsidy
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("Subsidy")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Subsidy", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property
    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Subsidy")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' Tags is handled as one string; nothing here splits, trims or validates it before storing.
    ''' </summary>
    Public Overrides Property Tags As String
        Set(value As String)
            'Do not execute set method if the value or the DataContext is null
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As String = ItemModel.Tags
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                RaisePropertyChanged("Tags")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("Tags", PreviousValue, True)
        End Set
        Get
            ' Design-time sample text marks the field's position in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            Else
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of String)("Tags")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("Tags", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("Tags")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' VATCode notifies only its lookup and not VATCode_Visible. That is consistent, because
    ''' VATCode_Visible below reads only the user visibility check and never the VAT code value.
    ''' </summary>
    Public Overrides Property VATCode As Nullable(Of Guid)
        Set(value As Nullable(Of Guid))
            'Do not execute set method if the DataContext is null
            If ItemModel Is Nothing Then Exit Property

            Dim PreviousValue As Nullable(Of Guid) = ItemModel.VATCode
            'Set the property and update the underlying model
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
                ' Refreshes the lookup bound to the VAT code so it follows the new Guid.
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            PropertyModified("VATCode", PreviousValue, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            Else
                ' Lookup fallback typed as Nullable(Of Guid) under the key "VATCode".
                If LKAuditionApplicantViewModel Is Nothing = False Then Return LKAuditionApplicantViewModel.GetValue(Of Nullable(Of Guid))("VATCode")
            End If
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("VATCode", Label) Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base visibility. For Notspecified both paths return True whether or not
    ''' ViewMode is set, so only a Hide result from user code makes the field invisible.
    ''' </summary>
    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode Then
                        Return True
                    End If
                    Return True
            End Select
            ' Any enum value outside the three handled cases hides the field.
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim Tooltip As String = UserDefinedToolTip("VATCode")
            If Tooltip = "" Then Return XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return Tooltip
        End Get
    End Property
    ''' <summary>
    ''' An auto-implemented property: assigning a new collection raises no PropertyChanged, so
    ''' bindings do not learn of a replacement, and nothing in this part reads or assigns it.
    ''' </summary>
    Public Property AuditionApplicantItemViewModelCollection As AuditionApplicantItemViewModelCollection
End Class
