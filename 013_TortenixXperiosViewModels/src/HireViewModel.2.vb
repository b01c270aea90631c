' Exposes the columns of a hire record as bindable properties, each read first from ItemModel and,
' when that is absent, from LKHireViewModel by column name. In design mode each data getter
' returns a fixed placeholder before either model is consulted. Every setter writes through
' ChangePropertyValue and raises change notifications only when that call reports a change. It
' then flags ItemModel, the parent collection when attached, and this view model as modified, and
' calls PropertyModified with the prior value. Companion _Label, _Visible and _ToolTip properties
' take user-defined text or visibility first and fall back to localized defaults.
Partial Public Class HireViewModel
    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

    ''' <summary>
    ''' Delivery Offered
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "DeliveryOffered")> _
    Public Property DeliveryOffered() As Boolean
        Get
            ' The design-mode test comes first, so a designer surface gets False even when
            ' ItemModel or LKHireViewModel is set.
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryOffered
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup is addressed by the literal "DeliveryOffered", so renaming this
                ' property means updating the string too.
                Return LKHireViewModel.GetValue(Of Boolean)("DeliveryOffered")
            Else
                ' Return Nothing in a Boolean property yields False, so with no model at all the
                ' getter cannot be told apart from a stored False.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Writes are dropped silently when ItemModel is absent; nothing in this setter writes
            ' to LKHireViewModel.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so that PropertyModified later
                ' receives the prior value (for example, old True when switching to False).
                Dim oldValue = ItemModel.DeliveryOffered
                ' Only the change notification depends on ChangePropertyValue returning True; the
                ' flagging steps below run either way.
                If ChangePropertyValue(ItemModel.DeliveryOffered, value, "DeliveryOffered") Then
                    RaisePropertyChanged("DeliveryOffered")
                End If
                ' The steps from here down run whether or not the value changed, so assigning the
                ' current value again still marks the item, the collection and this view model as
                ' modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is used only while Attached is True.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified gets the name, the value from before the write, and True; the
                ' new value is not passed, so handlers must read it from the property.
                PropertyModified("DeliveryOffered", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not an override, like DeliveryOffered itself, whereas most of the _Label members below
    ''' override base members.
    ''' </summary>
    Public ReadOnly Property DeliveryOffered_Label() As String
        Get
            Dim dsc As String = ""
            ' When UserGetLabelDsc returns False, dsc is ignored and the localized string keyed by
            ' the property name is used, with the English text as its default.
            If UserGetLabelDsc("DeliveryOffered", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property DeliveryOffered_Visible() As Boolean
        Get
            ' Maps the user-code verdict to a Boolean: Hide gives False, Show gives True,
            ' Notspecified falls through to visible.
            Select Case Me.UserCodeCheckVisibility("DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = Me.ViewMode
                    Return True
                ' Any enum value outside the three named cases hides the field, so a new
                ' CheckVisibilityEnum member hides it until a case is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DeliveryOffered_ToolTip() As String
        Get
            ' Visual Basic's = treats a Nothing string as equal to "", so both a missing and an
            ' empty user tooltip fall back to the localized text.
            Dim dsc As String = Me.UserDefinedToolTip("DeliveryOffered")
            If dsc = "" Then
                ' The fallback key is the property name plus "_ToolTip", which keeps tooltip
                ' strings separate from the label string keyed by the bare name.
                Return XperiosLanguage.GetLanguageString("DeliveryOffered_ToolTip", "Enter Delivery Offered")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base member, so code typed as PupilActivityViewModel reaches this
    ''' ItemModel-backed implementation.
    ''' </summary>
    Public Overrides Property DeliveryRequired As Boolean
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryRequired
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup key matches the property name, as for most of this class's lookups.
                Return LKHireViewModel.GetValue(Of Boolean)("DeliveryRequired")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DeliveryRequired
                ' Same write-through order as DeliveryOffered: capture the old value,
                ' conditionally notify, then flag item, collection and view model.
                If ChangePropertyValue(ItemModel.DeliveryRequired, value, "DeliveryRequired") Then
                    RaisePropertyChanged("DeliveryRequired")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DeliveryRequired", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base label, so the base class's own label text is replaced by this
    ''' user-then-localized resolution.
    ''' </summary>
    Public Overrides ReadOnly Property DeliveryRequired_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DeliveryRequired", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DeliveryRequired_Visible() As Boolean
        Get
            ' The same four-way mapping as DeliveryOffered_Visible: only Hide and unnamed values
            ' yield False.
            Select Case Me.UserCodeCheckVisibility("DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DeliveryRequired_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("DeliveryRequired")
            If dsc = "" Then
                Return XperiosLanguage.GetLanguageString("DeliveryRequired_ToolTip", "Enter Delivery Required")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property DepositRequired As Boolean
        Get
            ' In design mode a designer shows False, matching the no-model result on the final
            ' branch.
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositRequired
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Boolean)("DepositRequired")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DepositRequired
                ' DepositRequired raises only its own name on change; no _Formatted or _Visible
                ' companion is refreshed.
                If ChangePropertyValue(ItemModel.DepositRequired, value, "DepositRequired") Then
                    RaisePropertyChanged("DepositRequired")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DepositRequired", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DepositRequired_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DepositRequired", dsc) = False Then
                ' If the user label lookup succeeds, the language table is not consulted at all.
                Return XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DepositRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DepositRequired_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("DepositRequired")
            ' An empty user tooltip, e.g. "", yields the localized "DepositRequired_ToolTip" text
            ' rather than a blank tooltip.
            If dsc = "" Then
                Return XperiosLanguage.GetLanguageString("DepositRequired_ToolTip", "Enter Deposit Required")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property Discount As Decimal
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 for Discount rather than the 0 that the no-model branch
                ' returns.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)("Discount")
            Else
                ' Return Nothing in a Decimal property yields 0D, so with no model the discount
                ' reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Discount
                ' A change raises Discount_Formatted as well as Discount, so bindings on the
                ' formatted text refresh together with the raw value.
                If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Discount", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discount has a label and tooltip override here, but no _Visible member like
    ''' DeliveryOffered's.
    ''' </summary>
    Public Overrides ReadOnly Property Discount_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Discount", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("Discount")
            If dsc = "" Then
                ' This tooltip's English default is "Enter Discount", the same text
                ' DiscountDsc_ToolTip falls back to, though the language keys differ.
                Return XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property DiscountCodeID As Global.System.Nullable(Of System.Guid)
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' A fixed placeholder GUID is returned in design mode instead of Nothing.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return what ItemModel holds, its value or Nothing, so the IsNot
                ' Nothing test does not change the result.
                If ItemModel.DiscountCodeID IsNot Nothing Then
                    Return ItemModel.DiscountCodeID
                Else
                    Return Nothing
                End If
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup is typed as Nullable(Of Guid) to match this property's type.
                Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of System.Guid))("DiscountCodeID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Global.System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DiscountCodeID
                ' A change also raises DiscountCodeID_Visible and DiscountCodeID_DiscountCodeIDLK,
                ' so bindings on those companions re-read after the ID changes.
                If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiscountCodeID", dsc) = False Then
                ' The English fallback is "Discount Code ID", while DiscountDsc_Label below falls
                ' back to "Discount".
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("DiscountCodeID")
            If dsc = "" Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property DiscountDsc As String
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed placeholder string instead of Nothing.
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("DiscountDsc")
            Else
                ' With no model the result is a Nothing string, not "".
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the value-type setters, assigning Nothing is ignored entirely: no
            ' notification, no modified flags and no PropertyModified call; an empty string does
            ' go through the full pipeline.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DiscountDsc
                If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DiscountDsc", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DiscountDsc", dsc) = False Then
                ' The fallback label text is "Discount", the same English text as Discount_Label,
                ' but under the key "DiscountDsc", so translators can tell the two apart.
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("DiscountDsc")
            If dsc = "" Then
                ' An empty or Nothing user tooltip falls back to the "DiscountDsc_ToolTip" key.
                Return XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property FinishDate As Global.System.Nullable(Of Date)
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder date so a date control has something to
                ' render.
                Return #1/1/2000#
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return ItemModel's value or Nothing, so an unset finish date stays
                ' Nothing and is not turned into a default Date.
                If ItemModel.FinishDate IsNot Nothing Then
                    Return ItemModel.FinishDate
                Else
                    Return Nothing
                End If
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of Date))("FinishDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Global.System.Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.FinishDate
                ' A change raises FinishDate_Formatted and FinishDate_Visible too, so bindings on
                ' the formatted text and the visibility flag refresh along with the value.
                If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value passed here may be Nothing when no finish date was set before.
                PropertyModified("FinishDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("FinishDate", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property FinishDate_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("FinishDate")
            If dsc = "" Then
                ' The fallback tooltip key follows the property-name-plus-"_ToolTip" rule used
                ' throughout.
                Return XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hire ID
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblHire", "HireID")> _
    Public Property HireID() As System.Guid
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder GUID.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireID
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup key here is "ID", not the property name, unlike every other lookup in
                ' this class.
                Return LKHireViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' HireID is writable through the same pipeline, so assigning it marks the record and
            ' its collection as modified like any other column.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.HireID
                If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("HireID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("HireID", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            ' The visibility of HireID is resolved exactly like DeliveryOffered_Visible, so user
            ' code must return Hide to suppress it.
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim mode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("HireID")
            If dsc = "" Then
                ' The English default is "Enter Hire ID", under the key "HireID_ToolTip".
                Return XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property LeaveReason As Global.System.Nullable(Of System.Guid)
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder GUID rather than Nothing.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset reason stays Nothing; both branches return ItemModel's value unchanged.
                If ItemModel.LeaveReason IsNot Nothing Then
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup is read only when ItemModel is Nothing, and it asks for a Nullable(Of
                ' Guid) under the property's own name.
                Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of System.Guid))("LeaveReason")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Global.System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LeaveReason
                ' A change also raises LeaveReason_Visible and LeaveReason_LeaveReasonLK, so
                ' bindings on those companions re-read with the new reason.
                If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the reason that was stored before the write, which may
                ' be Nothing.
                PropertyModified("LeaveReason", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason", dsc) = False Then
                ' The fallback label is "Leave Reason" under the key "LeaveReason".
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("LeaveReason")
            If dsc = "" Then
                ' An empty user tooltip falls back to the localized "LeaveReason_ToolTip" text.
                Return XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property LeaveReasonInfo As String
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed placeholder string.
                Return "(LeaveReasonInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveReasonInfo
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("LeaveReasonInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored here as in DiscountDsc, so clearing the info requires
            ' assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LeaveReasonInfo
                If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' Reached only for a non-Nothing value with ItemModel present; the old value may
                ' still be Nothing.
                PropertyModified("LeaveReasonInfo", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label() As String
        Get
            Dim dsc As String = ""
            ' If no user label is defined, the text comes from the "LeaveReasonInfo" language key.
            If UserGetLabelDsc("LeaveReasonInfo", dsc) = False Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("LeaveReasonInfo")
            If dsc = "" Then
                ' The English default tooltip is "Enter Leave Reason Info".
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property LeaveRequestDate As Global.System.Nullable(Of Date)
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode returns the same fixed placeholder date as FinishDate.
                Return #1/1/2000#
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return ItemModel's value or Nothing, so an unset request date
                ' stays Nothing.
                If ItemModel.LeaveRequestDate IsNot Nothing Then
                    Return ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup is read only without ItemModel, using the key "LeaveRequestDate".
                Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of Date))("LeaveRequestDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Global.System.Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LeaveRequestDate
                ' A change raises LeaveRequestDate_Formatted and LeaveRequestDate_Visible as well,
                ' matching FinishDate's set of notifications.
                If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                    RaisePropertyChanged("LeaveRequestDate")
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' The prior value handed to PropertyModified may be Nothing when no request date
                ' was set before.
                PropertyModified("LeaveRequestDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveRequestDate", dsc) = False Then
                ' The fallback label is "Leave Request Date" under the key "LeaveRequestDate".
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("LeaveRequestDate")
            If dsc = "" Then
                ' An empty or Nothing user tooltip falls back to the "LeaveRequestDate_ToolTip"
                ' key.
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides Property LeaveRequestInfo As String
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed placeholder string.
                Return "(LeaveRequestInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("LeaveRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is skipped entirely, so the stored text and all modified flags
            ' stay as they were.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LeaveRequestInfo
                If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                ' For example, replacing "a" with "b" reports "a" as the old value along with
                ' True.
                PropertyModified("LeaveRequestInfo", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", dsc) = False Then
                ' The label text resolves from user code first and from the "LeaveRequestInfo"
                ' language key second.
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Else
                Return dsc
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip() As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("LeaveRequestInfo")
            If dsc = "" Then
                ' The English default tooltip is "Enter Leave Request Info".
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Else
                Return dsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only with no setter, so nothing here can change this date, raise notifications for it
    ''' or flag the record as modified.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveRequestNotificationDate As Global.System.Nullable(Of Date)
        Get
            If Tortenix.Xperios.Core.Bootstrapper.IsDesignMode Then
                ' Design mode returns the same fixed placeholder date as the other date
                ' properties.
                Return #1/1/2000#
            ElseIf ItemModel IsNot Nothing Then
                ' An unset notification date stays Nothing; both branches return ItemModel's
                ' value.
                If ItemModel.LeaveRequestNotificationDate IsNot Nothing Then
                    Return ItemModel.LeaveRequestNotificationDate
                Else
                    Return Nothing
                End If
            ElseIf LKHireViewModel IsNot Nothing Then
                ' Without ItemModel the value comes from the lookup under the property's own name,
                ' and with neither model it is Nothing.
                Return LKHireViewModel.GetValue(Of Global.System.Nullable(Of Date))("LeaveRequestNotificationDate")
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class
