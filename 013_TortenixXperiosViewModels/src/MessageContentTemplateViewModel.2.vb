' Exposes a message content template's ID and content type to data binding, along with label,
' tooltip, formatted-text and visibility properties that go with them. Reads go through a fixed
' order: design mode first, then the record in ItemModel, then the list row in
' LKMessageContentTemplateViewModel, and a default value when neither is set. Writes go only to
' ItemModel, through ChangePropertyValue, then RaisePropertyChanged when a change is reported,
' then PropertyModified on every assignment. For each label, tooltip, formatted value and
' visibility flag, a user-code hook answers first. The code falls back to XperiosLanguage, the
' enum list or the view mode only when the hook leaves it open. One read-only visibility property
' exists per content-type option, each asking the user code about its own "MessageContentType_"
' key.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class MessageContentTemplateViewModel

#Region "Fields"

    ''' <summary>
    ''' The attribute's arguments are the literal strings "tblMessageContentTemplate" and
    ''' "MessageContentTemplateID". Renaming the property does not change the second string; it has
    ''' to be edited by hand to keep the two in step.
    ''' </summary>
    <VSEditor("tblMessageContentTemplate", "MessageContentTemplateID")>
    Public Property MessageContentTemplateID As System.Guid
        Get
            ' Design mode is checked first, so a designer preview never reads ItemModel or the
            ' list row.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' ItemModel is tested before the list row. So when both are set, the record's ID
                ' is returned and the list row is never consulted.
                Return ItemModel.MessageContentTemplateID
            ElseIf LKMessageContentTemplateViewModel IsNot Nothing Then
                'This viewmodel is bound to a list
                Return LKMessageContentTemplateViewModel.GetValue(Of Guid)("ID")
            Else
                ' With neither a record nor a list row, a default Guid is returned. Setting the ID
                ' has no effect in this state.
                Return New Guid()
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' Writes reach only a record model. When bound to a list row, or to nothing, the
            ' assignment is dropped without notice.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue runs, so PropertyModified receives the value as
                ' it was before this assignment.
                Dim OldValue As Guid = ItemModel.MessageContentTemplateID
                ' ChangePropertyValue receives the record's current ID, the new value and the
                ' property name. Only its Boolean result is used here, to decide whether bindings
                ' hear of the assignment.
                If ChangePropertyValue(ItemModel.MessageContentTemplateID, value, "MessageContentTemplateID") Then
                    ' Raised only when ChangePropertyValue reports a change, so assigning the
                    ' current value again does not notify bindings.
                    RaisePropertyChanged("MessageContentTemplateID")
                End If
                ' This runs on every assignment to a record, whether or not ChangePropertyValue
                ' reported a change.
                PropertyModified("MessageContentTemplateID", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Built fresh on every read, so the user hook is called again each time and may give a
    ''' different label between reads. The setter of MessageContentTemplateID does not notify this
    ''' property.
    ''' </summary>
    Public ReadOnly Property MessageContentTemplateID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label from UserGetLabelDsc takes precedence, even when it is empty. The translated
            ' string, with its English default, is used only when the hook returns False.
            If UserGetLabelDsc("MessageContentTemplateID", LabelDsc) = False Then
                ' The language key here is the bare property name. The tooltip below uses the name
                ' plus "_ToolTip", so the two texts are translated under separate keys.
                LabelDsc = XperiosLanguage.GetLanguageString("MessageContentTemplateID", "Message Content Template ID")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike MessageContentType_Visible, this result never looks at the field's own value.
    ''' Whatever the ID holds, it shows in ShowAll mode unless the user code hides it.
    ''' </summary>
    Public ReadOnly Property MessageContentTemplateID_Visible As Boolean
        Get
            ' Hide and Show from the user code override the default. Notspecified falls through to
            ' the view-mode rule, and any other value hides the field.
            Select Case UserCodeCheckVisibility("MessageContentTemplateID")
                ' Example: user code that returns Hide for "MessageContentTemplateID" makes this
                ' False in every view mode, including design mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view mode has its own case here, so the ID is shown in every mode unless
                    ' the user code hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplateID_ToolTip As String
        Get
            ' UserDefinedToolTip is asked with the bare property name. Only the language lookup
            ' uses the "_ToolTip" key.
            Dim Tooltip As String = UserDefinedToolTip("MessageContentTemplateID")
            ' In VB the = operator treats Nothing and "" as equal. So a user tooltip that is
            ' missing or empty both fall back to the translated text.
            If Tooltip = "" Then Tooltip = XperiosLanguage.GetLanguageString("MessageContentTemplateID_ToolTip", "Enter Message Content Template ID")
            Return Tooltip
        End Get
    End Property

    ''' <summary>
    ''' Re-evaluated from the current MessageContentType on every read. Example: in design mode the
    ''' type getter returns 1, so key 1 is searched. On a view model with neither record nor list
    ''' row, key 0 is searched.
    ''' </summary>
    Public ReadOnly Property MessageContentType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The user hook is asked first. When it returns True, its text is used as it is, even
            ' if empty, and the enum lookup is skipped.
            If UserGetFormattedValue("MessageContentType", FormattedValue) = False Then
                ' The sort by display text only decides the winner when more than one entry has
                ' the same key: the first by text is returned. A type number with no entry in the
                ' enum list matches nothing, so the result then comes from FirstOrDefault's
                ' default and not from the list.
                FormattedValue = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentTypeEnum)().OrderBy(Function(x) x.Value).Where(Function(x) x.Key = MessageContentType).FirstOrDefault.Value
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' As on the ID property, the attribute pairs the table string with a copy of the property
    ''' name. That copy must be kept in step by hand.
    ''' </summary>
    <VSEditor("tblMessageContentTemplate", "MessageContentType")>
    Public Property MessageContentType As System.Int32
        Get
            ' Design mode is checked before any data source. A designer preview gets a fixed
            ' sample type without needing a record model or a list row.
            If Bootstrapper.IsDesignMode Then
                ' Because this value is not zero, the ShowAll rule in MessageContentType_Visible
                ' shows the field in a designer preview when the user code leaves it unspecified.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' As with the ID, a record model takes precedence over a list row when both are
                ' present.
                Return ItemModel.MessageContentType
            ElseIf LKMessageContentTemplateViewModel IsNot Nothing Then
                'This viewmodel is bound to a list
                Return LKMessageContentTemplateViewModel.GetValue(Of Int32)("MessageContentType")
            Else
                ' For an Int32, Nothing becomes 0. A view model with neither a record nor a list
                ' row therefore reports type 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Int32)
            ' Writes reach only a record model. When the view model is bound to a list row, or to
            ' nothing, the assignment is dropped and no change events fire.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue runs, so PropertyModified receives the value as
                ' it was before this assignment.
                Dim OldValue As Int32 = ItemModel.MessageContentType
                ' Example: the record holds 2 and 5 is assigned. If ChangePropertyValue reports a
                ' change, both notifications fire and PropertyModified gets 2 as the old value.
                ' Assigning 5 again gets no report, so no notification fires, but PropertyModified
                ' still runs with 5 as the old value.
                If ChangePropertyValue(ItemModel.MessageContentType, value, "MessageContentType") Then
                    RaisePropertyChanged("MessageContentType")
                    ' MessageContentType_Formatted is derived from this value, so its bindings
                    ' must be told too. Any further property derived from the type needs its own
                    ' notification here.
                    RaisePropertyChanged("MessageContentType_Formatted")
                End If
                ' This runs on every assignment to a record, whether or not the value changed.
                ' Only the two notifications above depend on an actual change.
                PropertyModified("MessageContentType", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' This text names the field and does not depend on the value of MessageContentType, unlike
    ''' MessageContentType_Formatted, which describes the current value.
    ''' </summary>
    Public ReadOnly Property MessageContentType_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label from UserGetLabelDsc takes precedence, even when it is empty. The translated
            ' string is used only when the hook returns False.
            If UserGetLabelDsc("MessageContentType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("MessageContentType", "Message Content Type")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Example with the user code returning Notspecified: in ShowAll mode a record with type 3
    ''' shows and a record with type 0 hides. In any other mode both show.
    ''' </summary>
    Public ReadOnly Property MessageContentType_Visible As Boolean
        Get
            ' The user code overrides everything: Hide and Show are final. Notspecified falls
            ' through to the view-mode default, and any other value hides the field.
            Select Case UserCodeCheckVisibility("MessageContentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ShowAll is the only view mode with a condition. Every other mode shows the
                    ' type when the user code leaves it unspecified.
                    Select Case ViewMode
                        ' Only ShowAll consults the field's own value. The test reads the
                        ' MessageContentType property, so it goes through design mode, record and
                        ' list row in that order.
                        Case ViewModeEnum.ShowAll
                            ' Type 0 is also what the getter returns with no record and no list
                            ' row. So in ShowAll mode an unbound card hides this field, and a
                            ' record whose type is still 0 hides it too.
                            If MessageContentType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every member of ViewModeEnum other than ShowAll lands here and shows the
                        ' field.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Every option-visibility property below follows the same rule: the user code decides first,
    ''' an unspecified result shows the option, and any other value hides it. Each key is the
    ''' property name without its _Visible suffix.
    ''' </summary>
    Public ReadOnly Property MessageContentType_None_Visible As Boolean
        Get
            ' Hiding this option changes no stored value. MessageContentType keeps whatever the
            ' record or list row holds.
            Select Case UserCodeCheckVisibility("MessageContentType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Options do not depend on the view mode or on the type currently selected.
                    ' This differs from MessageContentType_Visible, which hides the field in
                    ' ShowAll when the type is 0.
                    Return True
                ' Any value outside Hide, Show and Notspecified hides the option, the same as in
                ' the field-level properties.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This getter reads no record, list row or design flag. Only the answer of
    ''' UserCodeCheckVisibility for "MessageContentType_EmailVerify" decides the result.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EmailVerify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EmailVerify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key string is separate from the property name. Renaming this property leaves the
    ''' "MessageContentType_CardExpired" query unchanged.
    ''' </summary>
    Public ReadOnly Property MessageContentType_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This key is distinct from "MessageContentType_FailedPaymentScheduleCancelled" further down.
    ''' Each is asked of the user code in its own call.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FailedPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FailedPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Distinct from the PaymentSuccess option below. Answering Hide for one key leaves the other
    ''' at its default, shown.
    ''' </summary>
    Public ReadOnly Property MessageContentType_PaymentAndScheduleSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PaymentAndScheduleSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: user code answering Notspecified for "MessageContentType_PaymentSuccess" makes this
    ''' True in every view mode.
    ''' </summary>
    Public ReadOnly Property MessageContentType_PaymentSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_PaymentSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The setter of MessageContentType does not notify this property. Its result does not depend
    ''' on the type, so a change of type leaves it unchanged.
    ''' </summary>
    Public ReadOnly Property MessageContentType_RefundSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_RefundSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Three scheduled-payment options follow in a row: ScheduledPayment, ScheduledPaymentAmended
    ''' and ScheduledPaymentProcessed. Each has its own key and its own user-code call.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ScheduledPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ScheduledPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: Show for this key returns True even where MessageContentType_Visible is False,
    ''' since the two properties are computed separately.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ScheduledPaymentAmended_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ScheduledPaymentAmended")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No value is cached. Each read calls UserCodeCheckVisibility afresh, so the result follows
    ''' whatever the user code returns at that moment.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ScheduledPaymentProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ScheduledPaymentProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hiding "MessageContentType_FailedPayment" does not hide this option, although both keys
    ''' begin with the same text. The key is passed whole.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FailedPaymentScheduleCancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FailedPaymentScheduleCancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fee options come in pairs, such as FeesIndApplied and FeesOrgApplied, and each member is
    ''' queried under its own key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeesIndApplied_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeesIndApplied")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: in ShowAll mode on a view model with no record and no list row,
    ''' MessageContentType_Visible is False. This option still reports True when the user code
    ''' leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property MessageContentType_InvoiceLink_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_InvoiceLink")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Paired with DebtorOrgReminder below. The user code has to answer both keys to hide both
    ''' options.
    ''' </summary>
    Public ReadOnly Property MessageContentType_DebtorIndReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_DebtorIndReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only with no setter, so a binding cannot force the option visible. Only the user code's
    ''' answer changes it.
    ''' </summary>
    Public ReadOnly Property MessageContentType_DebtorOrgReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_DebtorOrgReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Counterpart of FeesIndApplied above. The Select Case has the same four branches in the same
    ''' order: Hide, Show, Notspecified, then the catch-all.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeesOrgApplied_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeesOrgApplied")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Its key extends "MessageContentType_FeesIndApplied", but the two are separate strings and
    ''' are answered in separate calls.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeesIndAppliedWithRecurringPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeesIndAppliedWithRecurringPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key uses "FeeAdj", unlike the "Fees" prefix of the options above. The user code receives
    ''' the key exactly as written here.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeeAdjIndApplied_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeeAdjIndApplied")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Here Org comes after Applied in the key, unlike in "MessageContentType_FeesOrgApplied". Each
    ''' key is passed as the literal shown.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeeAdjIndAppliedOrg_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeeAdjIndAppliedOrg")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third of the FeeAdj options. Hiding "MessageContentType_FeeAdjIndApplied" leaves this one
    ''' shown unless its own key gets Hide.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FeeAdjIndAppliedWithRecurringPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FeeAdjIndAppliedWithRecurringPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: user code returning Hide for this key makes this False, while
    ''' EventApplicationSuccess and the other Event options further down stay True.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EventOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EventOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WaitingList and WaitingListInvitation share a prefix but not a key, so each is decided on
    ''' its own.
    ''' </summary>
    Public ReadOnly Property MessageContentType_WaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_WaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns True in design mode too, unless the user code says otherwise, because this getter
    ''' has no design-mode branch.
    ''' </summary>
    Public ReadOnly Property MessageContentType_WaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_WaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four Study options are not all adjacent. StudyWithdrawalRejected appears further down,
    ''' after FinalManualPaymentMissed.
    ''' </summary>
    Public ReadOnly Property MessageContentType_StudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_StudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shown by default in every view mode, whether or not the current record's type has been set.
    ''' </summary>
    Public ReadOnly Property MessageContentType_StudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_StudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Paired with StudyWithdrawalRejected further down, in the same Processed and Rejected pattern
    ''' used by the Audition, Event and Exam options. Each pair member has its own key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_StudyWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_StudyWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Audition, Event and ExamSession application options, this key has no prefix
    ''' before ApplicationRejected.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key reads "SchedulePayment", not "ScheduledPayment" as in the options above. Both forms
    ''' appear as literal strings and are distinct keys.
    ''' </summary>
    Public ReadOnly Property MessageContentType_SchedulePaymentManualNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_SchedulePaymentManualNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads neither ItemModel nor LKMessageContentTemplateViewModel. It gives the same answer on a
    ''' record, on a list row or on an unbound view model.
    ''' </summary>
    Public ReadOnly Property MessageContentType_FinalManualPaymentMissed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_FinalManualPaymentMissed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The other half of the Study withdrawal pair. Its key differs from
    ''' "MessageContentType_StudyWithdrawalProcessed" only at the end, and the two are answered
    ''' separately.
    ''' </summary>
    Public ReadOnly Property MessageContentType_StudyWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_StudyWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Audition options run from here in this order: ApplicationSuccess, WelcomeMessage,
    ''' WithdrawalProcessed, WithdrawalRejected. The Event and ExamSession blocks below mirror that
    ''' order.
    ''' </summary>
    Public ReadOnly Property MessageContentType_AuditionApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_AuditionApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: Show for this key gives True even when the user code hides the Audition application
    ''' option, as the two calls are unrelated here.
    ''' </summary>
    Public ReadOnly Property MessageContentType_AuditionWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_AuditionWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' To change the default for this option alone, change its Notspecified branch. Case Else and
    ''' the other properties are unaffected by that edit.
    ''' </summary>
    Public ReadOnly Property MessageContentType_AuditionWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_AuditionWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Closes the Audition block. The Event block that follows repeats the same four key endings
    ''' with Event in place of Audition.
    ''' </summary>
    Public ReadOnly Property MessageContentType_AuditionWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_AuditionWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Independent of MessageContentType_EventOffer above: hiding the offer option does not hide
    ''' this one.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EventApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EventApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns True on a view model with neither record nor list row, where MessageContentType
    ''' itself reports 0.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EventWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EventWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The setter of MessageContentType notifies only the type and its formatted text. This
    ''' property in turn reads nothing that the setter writes.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EventWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EventWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the Event block. Its key ends in "WithdrawalRejected" like the Audition, Study, Exam
    ''' and Tuition keys, but each carries a different prefix.
    ''' </summary>
    Public ReadOnly Property MessageContentType_EventWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_EventWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Exam options use the prefix "ExamSession" for the application and welcome keys, but only
    ''' "Exam" for the two withdrawal keys below.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ExamSessionApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ExamSessionApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Example: user code returning Notspecified here and Hide for
    ''' "MessageContentType_ExamSessionApplicationSuccess" leaves this True and that one False.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ExamSessionWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ExamSessionWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key passed here contains "Exam" without "Session", unlike the two ExamSession keys just
    ''' above.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ExamWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ExamWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second of the Exam withdrawal pair. Like ExamWithdrawalProcessed, it omits "Session" from
    ''' its key.
    ''' </summary>
    Public ReadOnly Property MessageContentType_ExamWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_ExamWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The only option whose key starts with Tuition. Like the rest, it shows by default and hides
    ''' when the user code answers Hide.
    ''' </summary>
    Public ReadOnly Property MessageContentType_TuitionWithdrawalRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType_TuitionWithdrawalRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
