' Exposes further event-delegate fields as bindable, overridable properties of the partial
' EventDelegateViewModel class, each backed by its own named field. Every value getter resolves in
' a fixed order: a placeholder in design mode, then the field on ItemModel, then a lookup by
' property name on LKEventDelegateViewModel, and otherwise the type's default. Every setter writes
' only through ItemModel, raises change notifications for the property and any dependent display
' properties, and then marks the model, the parent collection (when attached) and this view model
' as modified before passing the previous value to PropertyModified. Each field also has a _Label
' and a _ToolTip property that prefer user-defined text and fall back to a language string keyed
' by the field name.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Runtime.CompilerServices

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Reads prefer the live ItemModel over the LKEventDelegateViewModel lookup, so when both are
    ''' present the lookup is never consulted.
    ''' </summary>
    Public Overrides Property LeadDelegateQty As Integer
        Get
            ' Design mode short-circuits everything else so a designer surface gets a fixed sample
            ' value without touching ItemModel or the lookup source.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeadDelegateQty
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The lookup is keyed by the literal property name, so renaming the property
                ' without changing this string makes the lookup return a different or missing
                ' entry.
                Return LKEventDelegateViewModel.GetValue(Of Integer)("LeadDelegateQty")
            Else
                ' Returning Nothing from an Integer property yields 0 in Visual Basic, so callers
                ' cannot tell "no source" apart from a real quantity of zero.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            ' With no ItemModel the assignment is silently dropped; the lookup source is read-only
            ' from this property's point of view.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives what the field held before this assignment.
                Dim oldValue As Integer = ItemModel.LeadDelegateQty
                ' Change notification for the property is raised only when ChangePropertyValue
                ' reports True.
                If ChangePropertyValue(ItemModel.LeadDelegateQty, value, "LeadDelegateQty") = True Then
                    RaisePropertyChanged("LeadDelegateQty")
                End If
                ' The dirty-marking steps run whether or not ChangePropertyValue returned True, so
                ' assigning the value the field already holds still flags the model, the
                ' collection and this view model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached; a detached
                ' item records its own modification but leaves ParentCollection untouched.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' The old value and the True flag go to PropertyModified after all modified flags
                ' are set, so anything it triggers sees the item already marked dirty.
                PropertyModified("LeadDelegateQty", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeadDelegateQty_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc reports True, whatever it left in label is returned; only a
            ' False result falls back to the language string keyed by the field name, with the
            ' English text as its default.
            If UserGetLabelDsc("LeadDelegateQty", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property LeadDelegateQty_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("LeadDelegateQty")
            ' In Visual Basic a Nothing string compares equal to "", so a user tooltip lookup that
            ' returns either one falls back to the language string keyed
            ' "LeadDelegateQty_ToolTip".
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("LeadDelegateQty_ToolTip", "Enter Lead Delegate Qty")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable identifier: an empty model value comes back as Nothing rather than a default Guid.
    ''' </summary>
    Public Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' HasValue is checked before reading Value, since reading Value of an empty
                ' nullable throws; the unwrapped Guid is rewrapped as Guid? on return.
                If ItemModel.LeaveReason.HasValue = True Then
                    Return CType(ItemModel.LeaveReason.Value, Guid)
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The lookup is asked for Guid? so an absent value there can also come back as
                ' Nothing.
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("LeaveReason")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.LeaveReason
                If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") = True Then
                    RaisePropertyChanged("LeaveReason")
                    ' The _Visible and lookup-display properties are notified together with the
                    ' value so bound controls showing the related lookup text refresh whenever the
                    ' identifier changes.
                    RaisePropertyChanged("LeaveReason_Visible")
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveReason", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LeaveReason", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("LeaveReason")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Free-text field; the getter may return Nothing from the model, from the lookup or when
    ''' neither source exists.
    ''' </summary>
    Public Overrides Property LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveReasonInfo
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("LeaveReasonInfo")
            Else
                ' With no design mode, model or lookup source the caller receives a null string,
                ' not "".
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely, so this setter cannot clear the field to
            ' Nothing; assigning "" does go through and marks everything modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LeaveReasonInfo
                If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") = True Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveReasonInfo", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("LeaveReasonInfo")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable date following the same HasValue unwrap as the Guid fields; design mode returns a
    ''' fixed sample date.
    ''' </summary>
    Public Overrides Property LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LeaveRequestDate.HasValue = True Then
                    Return CType(ItemModel.LeaveRequestDate.Value, Date)
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Date?)("LeaveRequestDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.LeaveRequestDate
                If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") = True Then
                    RaisePropertyChanged("LeaveRequestDate")
                    ' The formatted text and visibility of the date depend on its value, so both
                    ' are re-notified alongside it.
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveRequestDate", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LeaveRequestDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("LeaveRequestDate")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            End If
            Return tooltip
        End Get
    End Property

    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("LeaveRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LeaveRequestInfo
                If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") = True Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveRequestInfo", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("LeaveRequestInfo")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Decimal amount: the no-source case returns Nothing, which becomes 0D.
    ''' </summary>
    Public Overrides Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("MultiDiscount")
            Else
                ' As with the other value-type fields, a missing source is indistinguishable from
                ' a stored zero.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.MultiDiscount
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") = True Then
                    RaisePropertyChanged("MultiDiscount")
                    ' MultiDiscount_Formatted is notified as well so any formatted display of the
                    ' amount refreshes with the raw value.
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscount", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("MultiDiscount", label) = False Then
                label = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("MultiDiscount")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("MultiDiscount_ToolTip", "Enter Multi Discount")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' String field that follows the same read order as the other text fields.
    ''' </summary>
    Public Overrides Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountType
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("MultiDiscountType")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected here as in the other string setters; only non-Nothing strings
            ' reach ItemModel.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.MultiDiscountType
                If ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType") = True Then
                    RaisePropertyChanged("MultiDiscountType")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscountType", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("MultiDiscountType", label) = False Then
                label = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("MultiDiscountType")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("MultiDiscountType_ToolTip", "Enter Multi Discount Type")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Single-precision value, unlike the Decimal MultiDiscount; the no-source case returns
    ''' Nothing, which becomes 0.0F.
    ''' </summary>
    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Single)("MultiDiscountValue")
            Else
                ' The lookup path asks for Of Single, so the stored lookup value must convert to
                ' Single for this to succeed.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.MultiDiscountValue
                If ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") = True Then
                    RaisePropertyChanged("MultiDiscountValue")
                    ' MultiDiscountValue_Formatted is re-notified so its display follows the raw
                    ' value.
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscountValue", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("MultiDiscountValue", label) = False Then
                label = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("MultiDiscountValue")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("MultiDiscountValue_ToolTip", "Enter Multi Discount Value")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Text field with the same read order and null handling as the other string properties.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is skipped, leaving both the field and all modified flags
            ' unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Narrative
                If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") = True Then
                    RaisePropertyChanged("Narrative")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Narrative", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Narrative", label) = False Then
                ' The language key and the default text are both the field name here, so without a
                ' translation the label reads exactly "Narrative".
                label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Narrative")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable date; an empty model value returns Nothing, and a change notifies
    ''' OfferDate_Formatted and OfferDate_Visible too.
    ''' </summary>
    Public Overrides Property OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.OfferDate.HasValue = True Then
                    Return CType(ItemModel.OfferDate.Value, Date)
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Date?)("OfferDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.OfferDate
                If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") = True Then
                    RaisePropertyChanged("OfferDate")
                    ' Bindings to the formatted and visible forms of the date depend on these
                    ' extra notifications to update.
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("OfferDate", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("OfferDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("OfferDate")
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
            End If
            Return tooltip
        End Get
    End Property
    ''' <summary>
    ''' Nullable identifier that also drives a lookup display, notified together with the value
    ''' below.
    ''' </summary>
    Public Overrides Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PupilID.HasValue = True Then
                    Return CType(ItemModel.PupilID.Value, Guid)
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("PupilID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") = True Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    ' PupilID_PupilIDLK is re-notified so any text resolved from the identifier
                    ' refreshes with it.
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PupilID", label) = False Then
                label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("PupilID")
            If tooltip = "" Then
                ' The fallback key adds the _ToolTip suffix to the field name, keeping tooltip
                ' strings separate from the label string keyed "PupilID".
                tooltip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Text field; reads follow design mode, then ItemModel, then the lookup, then Nothing.
    ''' </summary>
    Public Overrides Property Reason As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reason Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Reason
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("Reason")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Only a non-Nothing value with an ItemModel present is written; any other assignment
            ' does nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Reason
                If ChangePropertyValue(ItemModel.Reason, value, "Reason") = True Then
                    RaisePropertyChanged("Reason")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Reason", oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Reason_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Reason", label) = False Then
                ' Key and default are both "Reason", so the label shows that word unless the user
                ' or the language set supplies other text.
                label = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return label
        End Get
    End Property
    Public Overrides ReadOnly Property Reason_ToolTip As String
        Get
            Dim tooltip As String = UserDefinedToolTip("Reason")
            If tooltip = "" Then
                ' "Reason_ToolTip" is used only when UserDefinedToolTip returned an empty or
                ' Nothing string.
                tooltip = XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason")
            End If
            Return tooltip
        End Get
    End Property

End Class
