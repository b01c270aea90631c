' Exposes a group of configuration settings held on ItemModel (consent request flags,
' email-sending flags, a sibling discount with its type, and a signing requirement) as bindable
' properties, each with companion Label, Visible and ToolTip properties, plus a Formatted text for
' the discount. Every getter checks design mode first, then a missing ItemModel, and only then
' reads the model. Every setter reads the old value, writes through ChangePropertyValue, raises
' notifications, flags ItemModel, ParentCollection (when Attached) and this view model as
' modified, and finally reports the change with PropertyModified. The companion properties consult
' the user-level override hooks before falling back to XperiosLanguage strings or the default
' visibility.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' The attribute pairs the property with the tblConfiguration table name and a field name; the
    ''' getter and setter below reach that value only through ItemModel.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToEmailGiven")>
    Public Property RequestConsentToEmailGiven As Boolean
        Get
            ' Design mode is checked before ItemModel, so a designer surface gets a fixed False
            ' and never touches the model, even when one happens to be set.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.RequestConsentToEmailGiven
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the setter does nothing at all: no value is stored, no notification
            ' is raised and no modified flag is set.
            If ItemModel IsNot Nothing Then
                ' The old value has to be read before ChangePropertyValue runs, because afterwards
                ' the model already holds the new value and PropertyModified would receive it
                ' twice.
                Dim oldValue = ItemModel.RequestConsentToEmailGiven
                ' PropertyChanged is raised only when ChangePropertyValue returns True, so
                ' assigning the current value again causes no binding refresh.
                If ChangePropertyValue(ItemModel.RequestConsentToEmailGiven, value, "RequestConsentToEmailGiven") Then
                    RaisePropertyChanged("RequestConsentToEmailGiven")
                End If
                ' This and the steps after it run whatever ChangePropertyValue returned, so
                ' setting the same value, for example True over True, still marks the model, the
                ' collection and the view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is only touched while the item is Attached; a detached item
                ' records its own Modified flag but leaves any collection untouched.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the property name, the value captured before the write
                ' and True, so it can compare the old value with the value now on the model.
                Me.PropertyModified("RequestConsentToEmailGiven", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Labels are recomputed on every read, so a changed language or user override shows as soon as
    ''' a binding asks again.
    ''' </summary>
    Public ReadOnly Property RequestConsentToEmailGiven_Label As String
        Get
            Dim tmpLabel As String = ""
            ' UserGetLabelDsc gets first say; only when it returns False does the label come from
            ' XperiosLanguage under the property name, with the English text as the default.
            If Not UserGetLabelDsc("RequestConsentToEmailGiven", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("RequestConsentToEmailGiven", "Request Consent To Email Given")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property RequestConsentToEmailGiven_Visible As Boolean
        Get
            ' Visibility is decided by UserCodeCheckVisibility first: Hide and Show are taken as
            ' given, and only Notspecified falls through to the default rule below.
            Select Case UserCodeCheckVisibility("RequestConsentToEmailGiven")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The inner Select has only Case Else, so when nothing is specified the field is
                ' shown in every ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConsentToEmailGiven_ToolTip As String
        Get
            ' UserDefinedToolTip supplies an override; the tooltip falls back to XperiosLanguage
            ' only when that override comes back empty.
            Dim x = UserDefinedToolTip("RequestConsentToEmailGiven")
            ' In Visual Basic the = operator treats Nothing as equal to "", so a Nothing override
            ' also takes the fallback, looked up under the key with a _ToolTip suffix.
            If x = "" Then x = XperiosLanguage.GetLanguageString("RequestConsentToEmailGiven_ToolTip", "Enter Request Consent To Email Given")
            Return x
        End Get
    End Property


    ''' <summary>
    ''' Follows the same read, write and modified-flag sequence as RequestConsentToEmailGiven,
    ''' against the model's RequestConsentToMailGiven value.
    ''' </summary>
    <VSEditor("tblConfiguration", "RequestConsentToMailGiven")>
    Public Property RequestConsentToMailGiven As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.RequestConsentToMailGiven
            End If
        End Get
        Set(value As Boolean)
            ' A missing model makes the assignment a silent no-op, leaving every Modified flag as
            ' it was.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.RequestConsentToMailGiven
                If ChangePropertyValue(ItemModel.RequestConsentToMailGiven, value, "RequestConsentToMailGiven") Then
                    RaisePropertyChanged("RequestConsentToMailGiven")
                End If
                ' Runs even when ChangePropertyValue returned False, so the record counts as
                ' changed after any assignment.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConsentToMailGiven", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConsentToMailGiven_Label As String
        Get
            Dim tmpLabel As String = ""
            ' A user-supplied label wins; otherwise the lookup key is "RequestConsentToMailGiven"
            ' with "Request Consent To Mail Given" as default text.
            If Not UserGetLabelDsc("RequestConsentToMailGiven", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("RequestConsentToMailGiven", "Request Consent To Mail Given")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property RequestConsentToMailGiven_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestConsentToMailGiven")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified shows the field in every view mode, because the inner Select only
                ' has Case Else.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConsentToMailGiven_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("RequestConsentToMailGiven")
            ' For example, an empty override gives a lookup of "RequestConsentToMailGiven_ToolTip"
            ' with the default "Enter Request Consent To Mail Given".
            If x = "" Then x = XperiosLanguage.GetLanguageString("RequestConsentToMailGiven_ToolTip", "Enter Request Consent To Mail Given")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "RequestConsentToPhoneGiven")>
    Public Property RequestConsentToPhoneGiven As Boolean
        Get
            ' Design mode yields False before the model is consulted; a missing model yields False
            ' too.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.RequestConsentToPhoneGiven
            End If
        End Get
        Set(value As Boolean)
            ' The setter writes only when a model exists; otherwise the assignment is dropped
            ' without any notification.
            If ItemModel IsNot Nothing Then
                ' Captured before the write so PropertyModified can report the value the model
                ' held before this assignment.
                Dim oldValue = ItemModel.RequestConsentToPhoneGiven
                If ChangePropertyValue(ItemModel.RequestConsentToPhoneGiven, value, "RequestConsentToPhoneGiven") Then
                    RaisePropertyChanged("RequestConsentToPhoneGiven")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The parent collection is flagged only while this item is Attached to it.
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConsentToPhoneGiven", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConsentToPhoneGiven_Label As String
        Get
            Dim tmpLabel As String = ""
            ' The override hook fills tmpLabel when it returns True; a False return discards
            ' tmpLabel and uses the language string instead.
            If Not UserGetLabelDsc("RequestConsentToPhoneGiven", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("RequestConsentToPhoneGiven", "Request Consent To Phone Given")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property RequestConsentToPhoneGiven_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestConsentToPhoneGiven")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user decision the field is visible regardless of ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConsentToPhoneGiven_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("RequestConsentToPhoneGiven")
            ' The fallback text is looked up only when the user tooltip is empty or Nothing.
            If x = "" Then x = XperiosLanguage.GetLanguageString("RequestConsentToPhoneGiven_ToolTip", "Enter Request Consent To Phone Given")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "RequestConsentToShareToPartners")>
    Public Property RequestConsentToShareToPartners As Boolean
        Get
            ' Same guard order as the other flags: design mode, then a missing model, each
            ' returning False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.RequestConsentToShareToPartners
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Old value read first, because ChangePropertyValue stores the new value on the
                ' model.
                Dim oldValue = ItemModel.RequestConsentToShareToPartners
                ' Only a True result from ChangePropertyValue raises PropertyChanged for this
                ' name.
                If ChangePropertyValue(ItemModel.RequestConsentToShareToPartners, value, "RequestConsentToShareToPartners") Then
                    RaisePropertyChanged("RequestConsentToShareToPartners")
                End If
                ' Modified flags are set unconditionally once a model exists, even when the value
                ' did not change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConsentToShareToPartners", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConsentToShareToPartners_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("RequestConsentToShareToPartners", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("RequestConsentToShareToPartners", "Request Consent To Share To Partners")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property RequestConsentToShareToPartners_Visible As Boolean
        Get
            ' Hide returns False, Show returns True, Notspecified returns True, anything else
            ' returns False.
            Select Case UserCodeCheckVisibility("RequestConsentToShareToPartners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConsentToShareToPartners_ToolTip As String
        Get
            ' An empty or Nothing result from UserDefinedToolTip leads to the language lookup
            ' under "RequestConsentToShareToPartners_ToolTip".
            Dim x = UserDefinedToolTip("RequestConsentToShareToPartners")
            If x = "" Then x = XperiosLanguage.GetLanguageString("RequestConsentToShareToPartners_ToolTip", "Enter Request Consent To Share To Partners")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "RequestConsentToSMSGiven")>
    Public Property RequestConsentToSMSGiven As Boolean
        Get
            ' Reads False in design mode or when no model is loaded, otherwise the model's
            ' RequestConsentToSMSGiven value.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.RequestConsentToSMSGiven
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.RequestConsentToSMSGiven
                ' Notification is tied to ChangePropertyValue's result; the modified bookkeeping
                ' below is not.
                If ChangePropertyValue(ItemModel.RequestConsentToSMSGiven, value, "RequestConsentToSMSGiven") Then
                    RaisePropertyChanged("RequestConsentToSMSGiven")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConsentToSMSGiven", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConsentToSMSGiven_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("RequestConsentToSMSGiven", tmpLabel) Then
                ' The default English text is passed exactly as written here and is used only when
                ' the language store has no entry for the key.
                tmpLabel = XperiosLanguage.GetLanguageString("RequestConsentToSMSGiven", "Request Consent To SMSGiven")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property RequestConsentToSMSGiven_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestConsentToSMSGiven")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No user decision means visible in every view mode for this flag.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConsentToSMSGiven_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("RequestConsentToSMSGiven")
            If x = "" Then x = XperiosLanguage.GetLanguageString("RequestConsentToSMSGiven_ToolTip", "Enter Request Consent To SMSGiven")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "SendEmailOnInvRecalc")>
    Public Property SendEmailOnInvRecalc As Boolean
        Get
            ' Design mode and a missing model both give False, so the setting reads as off until a
            ' model is present.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.SendEmailOnInvRecalc
            End If
        End Get
        Set(value As Boolean)
            ' Nothing is written or flagged when ItemModel is missing.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SendEmailOnInvRecalc
                If ChangePropertyValue(ItemModel.SendEmailOnInvRecalc, value, "SendEmailOnInvRecalc") Then
                    RaisePropertyChanged("SendEmailOnInvRecalc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value handed on here is the one read before ChangePropertyValue ran.
                Me.PropertyModified("SendEmailOnInvRecalc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendEmailOnInvRecalc_Label As String
        Get
            Dim tmpLabel As String = ""
            ' Label resolution: user override first, then XperiosLanguage keyed by the property
            ' name.
            If Not UserGetLabelDsc("SendEmailOnInvRecalc", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SendEmailOnInvRecalc", "Send Email On Inv Recalc")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SendEmailOnInvRecalc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendEmailOnInvRecalc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the discount fields, this flag has no view-mode rule, so Notspecified
                ' always shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendEmailOnInvRecalc_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SendEmailOnInvRecalc")
            ' Fallback tooltip key is the property name plus _ToolTip, with "Enter Send Email On
            ' Inv Recalc" as default text.
            If x = "" Then x = XperiosLanguage.GetLanguageString("SendEmailOnInvRecalc_ToolTip", "Enter Send Email On Inv Recalc")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "SendFeesAppliedEmailToIndividuals")>
    Public Property SendFeesAppliedEmailToIndividuals As Boolean
        Get
            ' Design mode returns False before the model is read; a missing model also returns
            ' False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.SendFeesAppliedEmailToIndividuals
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Must be read before ChangePropertyValue so the prior value survives for
                ' PropertyModified.
                Dim oldValue = ItemModel.SendFeesAppliedEmailToIndividuals
                If ChangePropertyValue(ItemModel.SendFeesAppliedEmailToIndividuals, value, "SendFeesAppliedEmailToIndividuals") Then
                    RaisePropertyChanged("SendFeesAppliedEmailToIndividuals")
                End If
                ' Runs even when the value was unchanged, so any assignment marks the record as
                ' modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("SendFeesAppliedEmailToIndividuals", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("SendFeesAppliedEmailToIndividuals", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals", "Send Fees Applied Email To Individuals")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Visible As Boolean
        Get
            ' The user hook decides first; only Notspecified falls through to the always-visible
            ' default.
            Select Case UserCodeCheckVisibility("SendFeesAppliedEmailToIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SendFeesAppliedEmailToIndividuals")
            ' An empty or Nothing user tooltip leads to the language string; a non-empty one is
            ' returned as is.
            If x = "" Then x = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals_ToolTip", "Enter Send Fees Applied Email To Individuals")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "SendFeesAppliedEmailToOrganisation")>
    Public Property SendFeesAppliedEmailToOrganisation As Boolean
        Get
            ' False in design mode or without a model; otherwise the model's stored flag.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.SendFeesAppliedEmailToOrganisation
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SendFeesAppliedEmailToOrganisation
                ' PropertyChanged is raised only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.SendFeesAppliedEmailToOrganisation, value, "SendFeesAppliedEmailToOrganisation") Then
                    RaisePropertyChanged("SendFeesAppliedEmailToOrganisation")
                End If
                ItemModel.MarkAsModified()
                ' ParentCollection.Modified is set only while Attached, so a detached item does
                ' not flag any collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("SendFeesAppliedEmailToOrganisation", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("SendFeesAppliedEmailToOrganisation", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation", "Send Fees Applied Email To Organisation")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Visible As Boolean
        Get
            ' Hide and Show from the user hook are final; Notspecified shows the field in every
            ' view mode.
            Select Case UserCodeCheckVisibility("SendFeesAppliedEmailToOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SendFeesAppliedEmailToOrganisation")
            If x = "" Then x = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation_ToolTip", "Enter Send Fees Applied Email To Organisation")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "SendPaymentScheduleChangedEmail")>
    Public Property SendPaymentScheduleChangedEmail As Boolean
        Get
            ' Same guard order as the other flags, each guard returning False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.SendPaymentScheduleChangedEmail
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the assignment is ignored and no modified state changes.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SendPaymentScheduleChangedEmail
                If ChangePropertyValue(ItemModel.SendPaymentScheduleChangedEmail, value, "SendPaymentScheduleChangedEmail") Then
                    RaisePropertyChanged("SendPaymentScheduleChangedEmail")
                End If
                ' Flags the model as modified even if ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("SendPaymentScheduleChangedEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendPaymentScheduleChangedEmail_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("SendPaymentScheduleChangedEmail", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail", "Send Payment Schedule Changed Email")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SendPaymentScheduleChangedEmail_Visible As Boolean
        Get
            ' Visibility follows the shared rule: user decision first, then visible by default.
            Select Case UserCodeCheckVisibility("SendPaymentScheduleChangedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendPaymentScheduleChangedEmail_ToolTip As String
        Get
            ' The user tooltip is used when non-empty; otherwise
            ' "SendPaymentScheduleChangedEmail_ToolTip" is looked up with the English default.
            Dim x = UserDefinedToolTip("SendPaymentScheduleChangedEmail")
            If x = "" Then x = XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail_ToolTip", "Enter Send Payment Schedule Changed Email")
            Return x
        End Get
    End Property


    ''' <summary>
    ''' Display text for SiblingDiscount; the SiblingDiscount setter also raises a change for this
    ''' name so bound text refreshes together with the number.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim tmpFormatted = ""
            ' UserGetFormattedValue can supply the whole display text; when it returns False the
            ' text is built from the number below.
            If Not UserGetFormattedValue("SiblingDiscount", tmpFormatted) Then
                ' String.Format with "{0}" uses the current culture, so 2.5 shows as "2.5" or
                ' "2,5" depending on it; with no model the getter yields 0 and the text is "0".
                tmpFormatted = String.Format("{0}", SiblingDiscount)
            End If

            Return tmpFormatted
        End Get

    End Property


    ''' <summary>
    ''' A Single-valued field, so the design-mode and missing-model defaults below are numbers
    ''' rather than False.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscount")>
    Public Property SiblingDiscount As Single
        Get
            ' The designer sees 1, a nonzero value, which keeps the field visible in View mode at
            ' design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing Then
                Return 0
            Else
                Return ItemModel.SiblingDiscount
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SiblingDiscount
                ' When the value really changes, both the number and its formatted text are
                ' announced, since SiblingDiscount_Formatted is computed from this property.
                If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                    RaisePropertyChanged("SiblingDiscount")
                    RaisePropertyChanged("SiblingDiscount_Formatted")
                End If
                ' Runs even when ChangePropertyValue returned False, so assigning the same
                ' discount still marks the record modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the discount held before the write, captured just above.
                Me.PropertyModified("SiblingDiscount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim tmpLabel As String = ""
            ' User label first; otherwise the "SiblingDiscount" key with "Sibling Discount" as
            ' default.
            If Not UserGetLabelDsc("SiblingDiscount", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' When the user hook gives no decision, the outcome depends on ViewMode and, in
                ' View mode, on the current value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The comparison is exact: in View mode 0 hides the field, while 5 or
                            ' even 0.01 shows it; every other view mode shows it whatever the
                            ' value.
                            If SiblingDiscount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SiblingDiscount")
            ' Empty or Nothing user text falls back to "SiblingDiscount_ToolTip" with "Enter
            ' Sibling Discount" as default.
            If x = "" Then x = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            Return x
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1 is declared on the attribute; the setter below does not check or trim the
    ''' length itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscountType", MaxLength:=1)>
    Public Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees a readable placeholder instead of reading the model.
                Return "(SiblingDiscountType Value)"
            ElseIf ItemModel Is Nothing Then
                ' With no model the getter returns Nothing, which the visibility rule below treats
                ' the same as an empty string.
                Return Nothing
            Else
                Return ItemModel.SiblingDiscountType
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before any other step, so it never clears the model
            ' value and sets no modified flag; an empty string, by contrast, is written.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                ' Read before the write so PropertyModified can report the previous type.
                Dim oldValue = ItemModel.SiblingDiscountType
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                    RaisePropertyChanged("SiblingDiscountType")
                End If
                ' As with the other fields, modified state is set even when the value is
                ' unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("SiblingDiscountType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("SiblingDiscountType", tmpLabel) Then
                tmpLabel = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        ' In View mode the field is hidden when it has no value, and shown
                        ' otherwise.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic a Nothing string compares equal to "", so a missing
                            ' model or an unset type both hide the field in View mode.
                            If SiblingDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside View mode the field is shown even when empty.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SiblingDiscountType")
            ' The fallback key is "SiblingDiscountType_ToolTip" with "Enter Sibling Discount Type"
            ' as default text.
            If x = "" Then x = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            Return x
        End Get
    End Property


    <VSEditor("tblConfiguration", "SLARequireSigning")>
    Public Property SLARequireSigning As Boolean
        Get
            ' Design mode and a missing model both read as False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.SLARequireSigning
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the assignment is ignored and no Modified flag is raised.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.SLARequireSigning
                If ChangePropertyValue(ItemModel.SLARequireSigning, value, "SLARequireSigning") Then
                    RaisePropertyChanged("SLARequireSigning")
                End If
                ' Flags the model as modified regardless of whether ChangePropertyValue reported a
                ' change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("SLARequireSigning", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLARequireSigning_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("SLARequireSigning", tmpLabel) Then
                ' The default English text is used exactly as written here when the language store
                ' lacks the key.
                tmpLabel = XperiosLanguage.GetLanguageString("SLARequireSigning", "SLARequire Signing")
            End If
            Return tmpLabel
        End Get
    End Property


    Public ReadOnly Property SLARequireSigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLARequireSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified shows the field in every view mode because the inner Select has
                ' only Case Else.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Use the default value that you want to workwith when not specified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SLARequireSigning_ToolTip As String
        Get
            Dim x = UserDefinedToolTip("SLARequireSigning")
            ' Returns the user tooltip when it is non-empty; otherwise the language string for
            ' "SLARequireSigning_ToolTip" or its default.
            If x = "" Then x = XperiosLanguage.GetLanguageString("SLARequireSigning_ToolTip", "Enter SLARequire Signing")
            Return x
        End Get
    End Property


End Class
