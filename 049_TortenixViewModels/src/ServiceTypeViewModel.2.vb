' Presents one service-type record's fields to a data-bound form: each field has a value property
' plus _Label, _Visible and _ToolTip companions, and most optional email-template Guids also get
' an _IsChecked toggle. Reads come from ItemModel when it is loaded, otherwise from
' LKServiceTypeViewModel by column name, otherwise Nothing. The value setters write through
' ItemModel: ChangePropertyValue applies the value, RaisePropertyChanged fires only when that call
' returns True, and PropertyModified then receives the field name and the value captured before
' the write. Labels, visibility and tooltips each ask a user hook first, then fall back to
' built-in text or the view-mode rule.
Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of Models.ServiceTypeModel)

#Region "Sevice Type"

#Region "EnquiryTelNo "
    ''' <summary>
    ''' Ties the property to column EnquiryTelNo of tblServiceType and passes MaxLength:=30 to the
    ''' attribute; the other value properties name their own column the same way, without a length.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public Property EnquiryTelNo As String
        Get
            ' Design mode is tested first so a designer never reaches ItemModel or the lookup view
            ' model and gets a literal string to display instead.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"
            ' A loaded ItemModel takes precedence. The lookup is consulted only when ItemModel is
            ' Nothing, and the property reads Nothing when both are missing.
            If ItemModel IsNot Nothing Then Return ItemModel.EnquiryTelNo
            ' The column-name string here is the same literal used on the attribute, in the
            ' notifications and in the user hooks of this region, so renaming the field means
            ' changing every copy.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of String)("EnquiryTelNo")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely, with no write, no notification and no
            ' PropertyModified call. An empty string still goes through, so clearing the field
            ' must use "" rather than Nothing.
            If value IsNot Nothing Then
                ' The old value is read before ChangePropertyValue so PropertyModified receives
                ' what the field held before the write. Reading it afterwards would pass the new
                ' value twice.
                Dim currentval = Me.ItemModel.EnquiryTelNo
                ' Bindings are notified only when ChangePropertyValue returns True.
                If ChangePropertyValue(Me.ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
                    RaisePropertyChanged("EnquiryTelNo")
                End If
                ' This call sits outside the If, so it runs even when ChangePropertyValue reports
                ' no change, for example when the same number is assigned again.
                PropertyModified(Of String)("EnquiryTelNo", currentval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EnquiryTelNo_Label() As String
        Get
            Dim retval As String = ""
            ' When UserGetLabelDsc returns True, the text it placed in retval is used as is.
            ' Otherwise EnsembleViewModel.GetTextString is asked for the key, with the built-in
            ' English caption as its default.
            If UserGetLabelDsc("EnquiryTelNo", retval) = False Then
                Return EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return retval
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            ' Hide and Show returned by user code override the mode rule. Only
            ' Default_Tortenix_Behaviour applies it, and any other value hides the field.
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    ' In View mode an empty number hides the field. VB's = treats Nothing as equal
                    ' to "", so Nothing -> hidden, "" -> hidden and "0123" -> shown. Any other
                    ' view mode shows it.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return If(EnquiryTelNo = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("EnquiryTelNo")
            ' UserDefinedToolTip returning Nothing also compares equal to "", so both cases fall
            ' back to the generic prompt.
            If reval = "" Then reval = "Enter EnquiryTelNo"
            Return reval
        End Get
    End Property
#End Region

#Region "OfferDiscountCodes "
    ''' <summary>
    ''' No MaxLength is given here, unlike the text field above.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public Property OfferDiscountCodes As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so design mode and the
            ' no-source case both read as an unticked box.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.OfferDiscountCodes
            ' GetValue(Of Boolean) asks the lookup for the column typed as Boolean, so the
            ' fallback matches the property's own type.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("OfferDiscountCodes")
            Return Nothing
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so there is no guard as in the text setter. The setter
            ' reads and writes ItemModel directly and needs ItemModel loaded, while the getter can
            ' fall back to the lookup.
            Dim currentval = Me.ItemModel.OfferDiscountCodes
            If ChangePropertyValue(Me.ItemModel.OfferDiscountCodes, value, "OfferDiscountCodes") Then
                RaisePropertyChanged("OfferDiscountCodes")
            End If
            ' The explicit Of Boolean matches the captured old value's type.
            PropertyModified(Of Boolean)("OfferDiscountCodes", currentval, True)
        End Set
    End Property

    Public ReadOnly Property OfferDiscountCodes_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("OfferDiscountCodes", retval) = False Then
                ' The default caption is the spaced form of the column name; a user label from
                ' UserGetLabelDsc replaces it whenever that hook returns True.
                Return EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return retval
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDiscountCodes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    ' The View-mode branch and the fall-through both return True, so under the
                    ' default behaviour a Boolean field shows in every mode. Only a Hide from the
                    ' hook, or a hook value outside the three named cases, hides it.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("OfferDiscountCodes")
            ' The tooltip wording is the same "Enter ..." prompt used for the text field, even
            ' though this one is a checkbox.
            If reval = "" Then reval = "Enter OfferDiscountCodes"
            Return reval
        End Get
    End Property
#End Region

#Region "OfferBursary "
    <Core.VSEditor("tblServiceType", "OfferBursary")>
    Public Property OfferBursary As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Nothing
            ' Same resolution order as the other Boolean fields: ItemModel, then the lookup, then
            ' False.
            If ItemModel IsNot Nothing Then Return ItemModel.OfferBursary
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("OfferBursary")
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim currentval = Me.ItemModel.OfferBursary
            ' The old value was taken on the line above, so the record of the change still has the
            ' pre-toggle state even after ChangePropertyValue has written the new one.
            If ChangePropertyValue(Me.ItemModel.OfferBursary, value, "OfferBursary") Then
                RaisePropertyChanged("OfferBursary")
            End If
            PropertyModified(Of Boolean)("OfferBursary", currentval, True)
        End Set
    End Property

    Public ReadOnly Property OfferBursary_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("OfferBursary", retval) = False Then
                Return EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
            End If
            Return retval
        End Get
    End Property
    Public ReadOnly Property OfferBursary_Visible As Boolean
        Get
            ' Same override rule as the other fields. With the default behaviour this checkbox is
            ' visible whether or not it is ticked.
            Select Case UserCodeCheckVisibility("OfferBursary")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferBursary_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("OfferBursary")
            If reval = "" Then reval = "Enter OfferBursary"
            Return reval
        End Get
    End Property
#End Region

#Region "Require2ndContact "
    <Core.VSEditor("tblServiceType", "Require2ndContact")>
    Public Property Require2ndContact As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Nothing
            ' A False stored in ItemModel is returned as is and does not fall through to the
            ' lookup, because only ItemModel being Nothing triggers the fallback.
            If ItemModel IsNot Nothing Then Return ItemModel.Require2ndContact
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("Require2ndContact")
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim currentval = Me.ItemModel.Require2ndContact
            If ChangePropertyValue(Me.ItemModel.Require2ndContact, value, "Require2ndContact") Then
                RaisePropertyChanged("Require2ndContact")
            End If
            ' Every assignment reaches PropertyModified, including re-assigning the current value.
            PropertyModified(Of Boolean)("Require2ndContact", currentval, True)
        End Set
    End Property

    Public ReadOnly Property Require2ndContact_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("Require2ndContact", retval) = False Then
                ' Digits in the column name are kept in the default caption exactly as written.
                Return EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
            End If
            Return retval
        End Get
    End Property
    Public ReadOnly Property Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Require2ndContact")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                ' Values outside Hide, Show and the default behaviour hide the field, as for the
                ' other fields.
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Require2ndContact_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("Require2ndContact")
            If reval = "" Then reval = "Enter Require2ndContact"
            Return reval
        End Get
    End Property
#End Region

#Region "EmailTemplateApplicationSuccess "
    ''' <summary>
    ''' A Guid? field: Nothing means no template is chosen, which is what the matching _IsChecked
    ''' property reads.
    ''' </summary>
    <Core.VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public Property EmailTemplateApplicationSuccess As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so HasValue is True and
            ' _IsChecked reads True in the designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Both branches of this If yield the same Guid?: the stored Guid when set, Nothing
            ' otherwise.
            If ItemModel IsNot Nothing Then Return If(ItemModel.EmailTemplateApplicationSuccess.HasValue, ItemModel.EmailTemplateApplicationSuccess, Nothing)
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("EmailTemplateApplicationSuccess")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Nothing is accepted here with no guard. Assigning Nothing is how the _IsChecked
            ' setter clears the template, and it still passes through ChangePropertyValue and
            ' PropertyModified.
            Dim currentval = Me.ItemModel.EmailTemplateApplicationSuccess
            If ChangePropertyValue(Me.ItemModel.EmailTemplateApplicationSuccess, value, "EmailTemplateApplicationSuccess") Then
                RaisePropertyChanged("EmailTemplateApplicationSuccess")
            End If
            PropertyModified(Of Guid?)("EmailTemplateApplicationSuccess", currentval, True)
        End Set
    End Property

    Public ReadOnly Property EmailTemplateApplicationSuccess_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("EmailTemplateApplicationSuccess", retval) = False Then
                Return EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            End If
            Return retval
        End Get
    End Property
    ''' <summary>
    ''' Has no storage of its own. It is derived from whether a template Guid is set, so its value
    ''' follows the Guid property.
    ''' </summary>
    Public Property EmailTemplateApplicationSuccess_IsChecked As Boolean
        Get
            Return EmailTemplateApplicationSuccess.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before any change is kept so the final PropertyModified call can
            ' report the transition, e.g. False before and True after a template is picked.
            Dim currentval = EmailTemplateApplicationSuccess.HasValue
            If value = False Then
                ' Unticking clears the Guid through its own setter, which records that change
                ' separately from the _IsChecked change recorded below.
                EmailTemplateApplicationSuccess = Nothing
            Else
                ' Ticking with no templates available only shows a message. The Guid stays
                ' Nothing, so the getter still returns False, and the IsChecked notification below
                ' lets a bound checkbox re-read False and untick.
                If AvailableEmailTemplateLK.Count() = 0 Then
                    DisplayMessage($"Select {EmailTemplateApplicationSuccess_Label}", "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Otherwise the first available template is chosen as the default, and its
                    ' property change is raised so a bound selector shows it.
                    EmailTemplateApplicationSuccess_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateApplicationSuccess_EmailTemplateLK))
                End If
            End If

            ' Both IsChecked and Visible are re-announced because each is computed from the Guid's
            ' HasValue.
            RaisePropertyChanged(NameOf(EmailTemplateApplicationSuccess_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateApplicationSuccess_Visible))
            ' Called on every set, including a failed tick with no templates, where the old and
            ' resulting states are both False. The generic type is inferred as Boolean from
            ' currentval.
            PropertyModified(NameOf(EmailTemplateApplicationSuccess_IsChecked), currentval, True)
        End Set
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationSuccess")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field shows only when a template is chosen, so Nothing
                        ' hides it. Other modes show it regardless.
                        Return If(Not EmailTemplateApplicationSuccess.HasValue, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationSuccess_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("EmailTemplateApplicationSuccess")
            ' A user tooltip wins. Nothing or "" from the hook gives the generic prompt.
            If reval = "" Then reval = "Enter EmailTemplateApplicationSuccess"
            Return reval
        End Get
    End Property
#End Region

#Region "EmailTemplateWelcomeMessage "
    <Core.VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public Property EmailTemplateWelcomeMessage As Guid?
        Get
            ' As with the other template fields, the designer sees a Guid with a value and
            ' therefore a ticked _IsChecked.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.EmailTemplateWelcomeMessage.HasValue, ItemModel.EmailTemplateWelcomeMessage, Nothing)
            ' The lookup is read as Guid?, so a missing template there also arrives as Nothing.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("EmailTemplateWelcomeMessage")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The setter reads ItemModel directly, so it needs ItemModel to be loaded, even though
            ' the getter can fall back to the lookup.
            Dim currentval = Me.ItemModel.EmailTemplateWelcomeMessage
            If ChangePropertyValue(Me.ItemModel.EmailTemplateWelcomeMessage, value, "EmailTemplateWelcomeMessage") Then
                RaisePropertyChanged("EmailTemplateWelcomeMessage")
            End If
            PropertyModified(Of Guid?)("EmailTemplateWelcomeMessage", currentval, True)
        End Set
    End Property

    Public ReadOnly Property EmailTemplateWelcomeMessage_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("EmailTemplateWelcomeMessage", retval) = False Then
                Return EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If
            Return retval
        End Get
    End Property
    Public Property EmailTemplateWelcomeMessage_IsChecked As Boolean
        Get
            ' Ticked exactly when the Guid has a value, whether it was set here or loaded from
            ' ItemModel or the lookup.
            Return EmailTemplateWelcomeMessage.HasValue
        End Get
        Set(value As Boolean)
            Dim currentval = EmailTemplateWelcomeMessage.HasValue
            If value = False Then
                ' Clearing goes through the Guid setter so its own change notification and
                ' PropertyModified record are produced.
                EmailTemplateWelcomeMessage = Nothing
            Else
                ' Count() is evaluated on each tick, so templates that become available are picked
                ' up the next time the box is ticked.
                If AvailableEmailTemplateLK.Count() = 0 Then
                    DisplayMessage($"Select {EmailTemplateWelcomeMessage_Label}", "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Index 0 is taken only after the Count check, so the empty case never reaches
                    ' this indexer.
                    EmailTemplateWelcomeMessage_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateWelcomeMessage_EmailTemplateLK))
                End If
            End If

            RaisePropertyChanged(NameOf(EmailTemplateWelcomeMessage_IsChecked))
            ' Visible depends on HasValue in View mode, so it is re-announced together with
            ' IsChecked.
            RaisePropertyChanged(NameOf(EmailTemplateWelcomeMessage_Visible))
            ' Records the _IsChecked field itself, separate from any record the Guid setter
            ' produced.
            PropertyModified(NameOf(EmailTemplateWelcomeMessage_IsChecked), currentval, True)
        End Set
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWelcomeMessage")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing -> hidden in View mode; any chosen Guid -> shown.
                        Return If(Not EmailTemplateWelcomeMessage.HasValue, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property EmailTemplateWelcomeMessage_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("EmailTemplateWelcomeMessage")
            ' The generic prompt names the column as written, with no spaces.
            If reval = "" Then reval = "Enter EmailTemplateWelcomeMessage"
            Return reval
        End Get
    End Property
#End Region

#Region "EmailTemplateWithdrawalProcessed "
    <Core.VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public Property EmailTemplateWithdrawalProcessed As Guid?
        Get
            ' Design mode again yields a Guid with a value, never Nothing.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.EmailTemplateWithdrawalProcessed.HasValue, ItemModel.EmailTemplateWithdrawalProcessed, Nothing)
            ' Reached only when ItemModel is Nothing; if the lookup view model is also Nothing,
            ' the next line returns Nothing.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("EmailTemplateWithdrawalProcessed")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The pre-write Guid, possibly Nothing, is kept for PropertyModified.
            Dim currentval = Me.ItemModel.EmailTemplateWithdrawalProcessed
            If ChangePropertyValue(Me.ItemModel.EmailTemplateWithdrawalProcessed, value, "EmailTemplateWithdrawalProcessed") Then
                RaisePropertyChanged("EmailTemplateWithdrawalProcessed")
            End If
            PropertyModified(Of Guid?)("EmailTemplateWithdrawalProcessed", currentval, True)
        End Set
    End Property

    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("EmailTemplateWithdrawalProcessed", retval) = False Then
                Return EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If
            Return retval
        End Get
    End Property
    Public Property EmailTemplateWithdrawalProcessed_IsChecked As Boolean
        Get
            ' Reads through the Guid property, so in design mode this is True and with no source
            ' it is False.
            Return EmailTemplateWithdrawalProcessed.HasValue
        End Get
        Set(value As Boolean)
            Dim currentval = EmailTemplateWithdrawalProcessed.HasValue
            If value = False Then
                ' Unticking always clears the template, whatever was selected before.
                EmailTemplateWithdrawalProcessed = Nothing
            Else
                ' With an empty template list the box cannot stay ticked, because nothing gives
                ' the Guid a value on this path.
                If AvailableEmailTemplateLK.Count() = 0 Then
                    DisplayMessage($"Select {EmailTemplateWithdrawalProcessed_Label}", "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Picks the first entry as the default; the user can change it afterwards
                    ' through the bound selector.
                    EmailTemplateWithdrawalProcessed_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateWithdrawalProcessed_EmailTemplateLK))
                End If
            End If

            ' Raised even when the state did not change, for example a failed tick, so bindings
            ' re-read the real value.
            RaisePropertyChanged(NameOf(EmailTemplateWithdrawalProcessed_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateWithdrawalProcessed_Visible))
            PropertyModified(NameOf(EmailTemplateWithdrawalProcessed_IsChecked), currentval, True)
        End Set
    End Property
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateWithdrawalProcessed")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides an unset template; Edit and other modes keep it visible
                        ' so it can be chosen.
                        Return If(Not EmailTemplateWithdrawalProcessed.HasValue, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property EmailTemplateWithdrawalProcessed_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("EmailTemplateWithdrawalProcessed")
            ' Falls back to the generic prompt when the user hook gives nothing.
            If reval = "" Then reval = "Enter EmailTemplateWithdrawalProcessed"
            Return reval
        End Get
    End Property
#End Region

#Region "EmailTemplateApplicationAccepted "
    <Core.VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public Property EmailTemplateApplicationAccepted As Guid?
        Get
            ' Design mode reads as a set template, so the matching _IsChecked is True in the
            ' designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.EmailTemplateApplicationAccepted.HasValue, ItemModel.EmailTemplateApplicationAccepted, Nothing)
            ' Fallback by column name, typed as Guid?.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("EmailTemplateApplicationAccepted")
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim currentval = Me.ItemModel.EmailTemplateApplicationAccepted
            ' Notification follows only a change reported by ChangePropertyValue; PropertyModified
            ' below runs in either case.
            If ChangePropertyValue(Me.ItemModel.EmailTemplateApplicationAccepted, value, "EmailTemplateApplicationAccepted") Then
                RaisePropertyChanged("EmailTemplateApplicationAccepted")
            End If
            PropertyModified(Of Guid?)("EmailTemplateApplicationAccepted", currentval, True)
        End Set
    End Property

    Public ReadOnly Property EmailTemplateApplicationAccepted_Label() As String
        Get
            Dim retval As String = ""
            If UserGetLabelDsc("EmailTemplateApplicationAccepted", retval) = False Then
                Return EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            Return retval
        End Get
    End Property
    Public Property EmailTemplateApplicationAccepted_IsChecked As Boolean
        Get
            ' Derived, not stored: True only while the Guid has a value.
            Return EmailTemplateApplicationAccepted.HasValue
        End Get
        Set(value As Boolean)
            Dim currentval = EmailTemplateApplicationAccepted.HasValue
            If value = False Then
                EmailTemplateApplicationAccepted = Nothing
            Else
                ' No templates: a message titled with this field's label is shown and the value
                ' stays unset.
                If AvailableEmailTemplateLK.Count() = 0 Then
                    DisplayMessage($"Select {EmailTemplateApplicationAccepted_Label}", "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Otherwise the first available template becomes the selection.
                    EmailTemplateApplicationAccepted_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateApplicationAccepted_EmailTemplateLK))
                End If
            End If

            RaisePropertyChanged(NameOf(EmailTemplateApplicationAccepted_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateApplicationAccepted_Visible))
            ' The Boolean state before the set is passed, so a tick records False as the old
            ' value.
            PropertyModified(NameOf(EmailTemplateApplicationAccepted_IsChecked), currentval, True)
        End Set
    End Property
    Public ReadOnly Property EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateApplicationAccepted")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default_Tortenix_Behaviour
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset template hides the field.
                        Return If(Not EmailTemplateApplicationAccepted.HasValue, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property EmailTemplateApplicationAccepted_ToolTip As String
        Get
            Dim reval As String = UserDefinedToolTip("EmailTemplateApplicationAccepted")
            ' An empty user tooltip gives the generic prompt.
            If reval = "" Then reval = "Enter EmailTemplateApplicationAccepted"
            Return reval
        End Get
    End Property
#End Region

#Region "EmailTemplateApplicationForApprovalSucesss "
    <Core.VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public Property EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            ' Same design-mode Guid as the other template fields.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns the stored Guid when set and Nothing otherwise, which is the same as
            ' returning the model's value directly.
            If ItemModel IsNot Nothing Then Return If(ItemModel.EmailTemplateApplicationForApprovalSucesss.HasValue, ItemModel.EmailTemplateApplicationForApprovalSucesss, Nothing)
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Guid?)("EmailTemplateApplicationForApprovalSucesss")
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim currentval = Me.ItemModel.EmailTemplateApplicationForApprovalSucesss
            ' The column name keeps its spelling exactly as written, so the literals here, on the
            ' attribute and in the lookup key must stay identical.
            If ChangePropertyValue(Me.ItemModel.EmailTemplateApplicationForApprovalSucesss, value, "EmailTemplateApplicationForApprovalSucesss") Then
                RaisePropertyChanged("EmailTemplateApplicationForApprovalSucesss")
            End If
            ' Receives the Guid held before the write, or Nothing if none was set.
            PropertyModified(Of Guid?)("EmailTemplateApplicationForApprovalSucesss", currentval, True)
        End Set
    End Property

    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Label() As String
        Get
            Dim retval As String = ""
            ' The default caption keeps the column's spelling, so fixing its wording is best done
            ' through UserGetLabelDsc or the GetTextString entry for this key.
            If UserGetLabelDsc("EmailTemplateApplicationForApprovalSucesss", retval) = False Then
                Return EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return retval
        End Get
    End Property

#End Region

#End Region

End Class
