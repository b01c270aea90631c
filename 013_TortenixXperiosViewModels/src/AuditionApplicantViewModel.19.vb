' Exposes an audition applicant's stored fields to data-bound views, each as an overridable
' property with a matching label and tooltip. Reads come from the attached ItemModel when there is
' one, otherwise from the LKAuditionApplicantViewModel lookup by field name, and a fixed
' placeholder is returned when Bootstrapper reports design mode. Writes go only to ItemModel. Each
' setter saves the old value and lets ChangePropertyValue apply the new one. It raises change
' notifications for the property and its derived display properties when a change is reported,
' flags the model, this view model and an attached parent collection as modified, and passes the
' old value to PropertyModified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Model Properties "

    ''' <summary>
    ''' Decimal field with the read and write pattern that every value property below repeats. Only
    ''' the notified dependent names and the null handling differ from one property to the next.
    ''' </summary>
    Overrides Property GoodsValue As Decimal
        Get
            ' Design mode returns a constant before any model access, so a designer can render the
            ' control without ItemModel or the lookup view model being set up.
            If Bootstrapper.IsDesignMode Then Return 1
            ' ItemModel takes priority over the lookup. When both are set, the lookup value is
            ' never read.
            If ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' Fallback read by the literal field name. The string must match the name the
                ' lookup view model stores, or GetValue returns whatever that method gives for an
                ' unknown key.
                Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
            End If
            ' With neither source present, Nothing converts to the Decimal default, so the getter
            ' yields 0, not a null.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Without an ItemModel the write is silently dropped. A view model backed only by the
            ' lookup is effectively read-only through these setters.
            If ItemModel Is Nothing Then Return

            ' The old value has to be captured before ChangePropertyValue runs, because afterwards
            ' the model field already holds the new value and PropertyModified would receive it
            ' twice.
            Dim oldValue As Decimal = ItemModel.GoodsValue
            ' Notifications are raised only when ChangePropertyValue reports a change. Writing 12
            ' over 12 raises nothing, while writing 12 over 10 raises both names below.
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                ' The formatted display string depends on GoodsValue, so its binding must also be
                ' told to refresh. Omitting this leaves the formatted text stale.
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ' This and the following flags run even when no change was reported. Re-assigning the
            ' same value still marks the model and view model modified and still calls
            ' PropertyModified.
            ItemModel.MarkAsModified()

            ' The parent collection is flagged only while this item is Attached, so a detached
            ' item never touches ParentCollection.
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Receives the pre-change value. For a write of 12 over 10 the call is
            ' PropertyModified("GoodsValue", 10, True). For a repeat write of 12 the old value is
            ' also 12.
            PropertyModified("GoodsValue", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Display label for the field. User-defined text wins, and the localized string is the
    ''' fallback.
    ''' </summary>
    Overrides ReadOnly Property GoodsValue_Label As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc fills s and returns True when a user label exists. The empty Then
            ' branch keeps that value, and only a False result falls through to the localized
            ' text.
            If UserGetLabelDsc("GoodsValue", s) Then
            Else
                ' The language key is the bare field name, with an English default. For example,
                ' when no user label exists this yields the string stored under key GoodsValue, or
                ' Goods Value if none is stored.
                s = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Tooltip text, resolved like the label but with a different source for user text.
    ''' </summary>
    Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("GoodsValue")
            ' The VB string equals operator treats Nothing as equal to an empty string. Both a
            ' missing and a blank user tooltip therefore fall back to the language key
            ' GoodsValue_ToolTip.
            If s = "" Then s = XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable GUID reference field. Setting it also refreshes its visibility flag and its lookup
    ''' display property.
    ''' </summary>
    Overrides Property InterestSource As Guid?
        Get
            ' Placeholder GUID for design mode only. It is a parsed constant, not read from any
            ' model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns the model's value when it has one, otherwise Nothing. A null in the
                ' model stays null, rather than falling back to the lookup view model.
                If ItemModel.InterestSource.HasValue Then Return ItemModel.InterestSource Else Return Nothing
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' GetValue is asked for Guid? here, so a missing value in the lookup can come back
                ' as null, not as an empty GUID.
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Writes of null are allowed for GUID fields, unlike the string fields below, because
            ' only a missing ItemModel stops the setter.
            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid? = ItemModel.InterestSource
            ' ChangePropertyValue receives the nullable field and the candidate. Going from a GUID
            ' to Nothing counts as a change when it reports one, so a reference can be cleared.
            If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then
                RaisePropertyChanged("InterestSource")
                ' Visibility of the field is derived from its value, so it is re-evaluated on
                ' every reported change.
                RaisePropertyChanged("InterestSource_Visible")
                ' The lookup display property tied to this reference must refresh too, or the
                ' shown text would still describe the previous GUID.
                RaisePropertyChanged("InterestSource_InterestSourceLK")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("InterestSource", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("InterestSource", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("InterestSource")
            If s = "" Then s = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Reference to an invoice transaction, with the same nullable GUID pattern and dependent
    ''' notifications as InterestSource.
    ''' </summary>
    Overrides Property InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A null in the model is returned as null, and the lookup fallback is used only
                ' when ItemModel itself is absent.
                If ItemModel.InvoiceTransID.HasValue Then Return ItemModel.InvoiceTransID Else Return Nothing
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid? = ItemModel.InvoiceTransID
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
                RaisePropertyChanged("InvoiceTransID_Visible")
                ' Refreshes the lookup display property for the invoice reference after a reported
                ' change.
                RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("InvoiceTransID", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("InvoiceTransID", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("InvoiceTransID")
            If s = "" Then s = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable GUID reference for the leave reason, following the InterestSource pattern.
    ''' </summary>
    Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.LeaveReason.HasValue Then Return ItemModel.LeaveReason Else Return Nothing
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid? = ItemModel.LeaveReason
            If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then
                RaisePropertyChanged("LeaveReason")
                RaisePropertyChanged("LeaveReason_Visible")
                ' The lookup display property for this reference must refresh whenever the GUID
                ' changes.
                RaisePropertyChanged("LeaveReason_LeaveReasonLK")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("LeaveReason", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LeaveReason", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("LeaveReason")
            If s = "" Then s = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Free-text field. Its setter refuses Nothing, so the text can be emptied only by assigning an
    ''' empty string.
    ''' </summary>
    Overrides Property LeaveReasonInfo As String
        Get
            ' Design mode shows a bracketed placeholder naming the field, which makes bound text
            ' boxes identifiable in the designer.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveReasonInfo
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' Read from the lookup under the same name used for the model field.
                Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment returns before anything is touched: no model write, no modified
            ' flags and no PropertyModified call. An empty string, by contrast, is processed
            ' normally.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.LeaveReasonInfo
            If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                RaisePropertyChanged("LeaveReasonInfo")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("LeaveReasonInfo", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("LeaveReasonInfo")
            If s = "" Then s = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable date field. Its change also refreshes a formatted string and a visibility flag.
    ''' </summary>
    Overrides Property LeaveRequestDate As DateTime?
        Get
            ' Fixed placeholder date shown only in design mode. CDate parses the literal at run
            ' time using the current culture rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' A date missing from the model returns null, not a default DateTime, so bound
                ' date pickers can show an empty value.
                If ItemModel.LeaveRequestDate.HasValue Then Return ItemModel.LeaveRequestDate Else Return Nothing
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of DateTime?)("LeaveRequestDate")
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Return

            Dim oldValue As DateTime? = ItemModel.LeaveRequestDate
            If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                RaisePropertyChanged("LeaveRequestDate")
                RaisePropertyChanged("LeaveRequestDate_Formatted")
                ' Three names are raised because both the formatted text and the visibility are
                ' derived from the date.
                RaisePropertyChanged("LeaveRequestDate_Visible")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("LeaveRequestDate", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LeaveRequestDate", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("LeaveRequestDate")
            If s = "" Then s = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Free-text field, with the same Nothing-rejecting setter as LeaveReasonInfo.
    ''' </summary>
    Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so bindings that push Nothing leave the current text and the
            ' modified state unchanged.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.LeaveRequestInfo
            If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                RaisePropertyChanged("LeaveRequestInfo")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("LeaveRequestInfo", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("LeaveRequestInfo")
            If s = "" Then s = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Decimal amount field. Like GoodsValue, it refreshes its formatted companion on change.
    ''' </summary>
    Overrides Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
            End If
            ' Falls back to 0 when no source exists, since Nothing becomes the Decimal default.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Return

            Dim oldValue As Decimal = ItemModel.MultiDiscount
            If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                RaisePropertyChanged("MultiDiscount")
                ' Keeps the formatted display of the discount in step with the raw value.
                RaisePropertyChanged("MultiDiscount_Formatted")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("MultiDiscount", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MultiDiscount", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("MultiDiscount")
            If s = "" Then s = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Text field. Its getter falls back to the lookup view model, and its setter rejects Nothing.
    ''' </summary>
    Overrides Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountType
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Rejecting Nothing here means the type text cannot be reset to null through binding.
            ' Only replacement strings, including an empty string, are applied.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.MultiDiscountType
            If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                RaisePropertyChanged("MultiDiscountType")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("MultiDiscountType", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MultiDiscountType", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("MultiDiscountType")
            If s = "" Then s = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Single-precision numeric field, so both the model and the lookup read use Single, not
    ''' Decimal.
    ''' </summary>
    Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountValue
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
            End If
            ' With neither source present, Nothing converts to 0 for Single.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Return

            ' The old value is captured before the change so PropertyModified can report the value
            ' that was replaced.
            Dim oldValue As Single = ItemModel.MultiDiscountValue
            If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                RaisePropertyChanged("MultiDiscountValue")
                ' The formatted companion is refreshed alongside the raw Single value.
                RaisePropertyChanged("MultiDiscountValue_Formatted")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("MultiDiscountValue", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MultiDiscountValue", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("MultiDiscountValue")
            If s = "" Then s = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' General text field, following the same read fallback and Nothing-rejecting write as the
    ''' other strings.
    ''' </summary>
    Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("Narrative")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing write is dropped before the ItemModel check, so it is ignored whether or
            ' not a model is attached.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.Narrative
            If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                RaisePropertyChanged("Narrative")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Narrative", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Narrative", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Narrative")
            If s = "" Then s = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Nullable GUID linking the applicant to a pupil, with visibility and lookup display
    ''' dependents like the other references.
    ''' </summary>
    Overrides Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A null pupil link in the model is returned as null, with no lookup fallback
                ' while ItemModel exists.
                If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID Else Return Nothing
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("PupilID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid? = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
                ' Refreshes the pupil lookup display so a changed link shows the new pupil's
                ' description.
                RaisePropertyChanged("PupilID_PupilIDLK")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("PupilID", oldValue, True)
        End Set
    End Property
    Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return s
        End Get
    End Property
    Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("PupilID")
            If s = "" Then s = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Text field. No label or tooltip accessor for it appears in this region.
    ''' </summary>
    Overrides Property Reason As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Reason
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("Reason")
            End If
            ' Reached only when neither ItemModel nor the lookup view model is set, so callers see
            ' Nothing.
            Return Nothing
        End Get
        Set(value As String)
            ' Rejects Nothing before touching the model, matching the other string setters.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.Reason
            If ChangePropertyValue(ItemModel.Reason, value, "Reason") Then
                RaisePropertyChanged("Reason")
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reports the replaced text together with the field name, after the model, view model
            ' and any attached parent collection have already been flagged as modified.
            PropertyModified("Reason", oldValue, True)
        End Set
    End Property

#End Region

End Class
