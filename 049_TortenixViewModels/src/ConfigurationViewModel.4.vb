' Exposes a group of optional email-template settings on the configuration record card, each
' stored as a nullable Guid on the ConfigurationModel held in ItemModel. Each setting gets a value
' property plus companions: a display label, a check box that mirrors whether a Guid is set, a
' visibility rule, and a tooltip. Reads use ItemModel when it is loaded and otherwise ask
' LKConfigurationViewModel by property name; writes always go through ItemModel. Clearing a check
' box routes through the value property's setter, so one path updates the model and reports the
' change. Each check box also raises its _Visible companion, because in Insert mode visibility
' depends on whether a value is set.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ConfigurationViewModel
    Inherits Tortenix.Core.ViewModels.RecordCardBaseViewModel(Of ConfigurationModel)

#Region " Properties "
#Region " EmailTemplateFailedPayment_Label "

    ''' <summary>
    ''' Resolves the caption in two stages: a user-defined label description first, then the
    ''' application text lookup keyed by the field name, with the spaced English phrase as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment_Label As String
        Get
            ' Starts empty so that, if UserGetLabelDsc returns True without writing anything, the
            ' caption is an empty string rather than Nothing.
            Dim rtn As String = ""
            ' Only a False result triggers the fallback; a True result keeps whatever text
            ' UserGetLabelDsc left in rtn.
            If Not UserGetLabelDsc("EmailTemplateFailedPayment", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateFailedPayment", "Email Template Failed Payment")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateFailedPayment_IsChecked "

    ''' <summary>
    ''' Has no storage of its own: it reads HasValue on the template value, so it is True exactly
    ''' when a Guid is assigned.
    ''' </summary>
    Public Property EmailTemplateFailedPayment_IsChecked As Boolean
        Get
            Return EmailTemplateFailedPayment.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the check state as it was
            ' before this call.
            Dim o As Boolean = EmailTemplateFailedPayment.HasValue
            ' Setting True assigns nothing, so the getter keeps returning False until a template
            ' Guid is actually chosen. Setting False assigns Nothing through the value property's
            ' setter, which updates ItemModel and raises that property's own notification.
            If Not value Then
                EmailTemplateFailedPayment = Nothing
            Else
            End If
            ' Raised on every set, whether or not the stored value changed, so bindings re-read
            ' the check state after each click.
            RaisePropertyChanged("EmailTemplateFailedPayment_IsChecked")
            ' Visible must be refreshed here because in Insert mode it returns False once the
            ' value is cleared.
            RaisePropertyChanged("EmailTemplateFailedPayment_Visible")
            ' Reported unconditionally, even when the box was already in the requested state.
            PropertyModified(Of Boolean)("EmailTemplateFailedPayment_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplateFailedPayment_Visible "

    ''' <summary>
    ''' Decides whether the field is shown. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. Inherit falls back to the view mode: a record being inserted shows the field only when
    ''' a template is set, and any other mode always shows it.
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment_Visible As Boolean
        Get
            ' Worked example: with Inherit, ViewMode Insert and no Guid set, the Insert branch
            ' returns False. Setting a Guid makes it return True. Under Hide, it returns False
            ' whatever the value.
            Select Case UserCodeCheckVisibility("EmailTemplateFailedPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    ' Insert is the only mode in which the value's presence matters; every other
                    ' ViewMode returns True under Inherit.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        If Not EmailTemplateFailedPayment.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Inherit, so anything unrecognised hides the field.
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplateFailedPayment_ToolTip "

    ''' <summary>
    ''' Returns a user-defined tooltip when one exists, otherwise a generic prompt built from the
    ''' raw property name.
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment_ToolTip As String
        Get
            Dim rtn As String = UserDefinedToolTip("EmailTemplateFailedPayment")
            ' VB string equality treats Nothing as equal to "", so a Nothing result from
            ' UserDefinedToolTip also gets the default text.
            If rtn = "" Then rtn = "Enter EmailTemplateFailedPayment"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplateInvoicePaymentProcessed "
    ''' <summary>
    ''' The attribute carries the table and column names as literal strings, so renaming the column
    ''' means updating it here as well as in ItemModel access.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateInvoicePaymentProcessed")>
    Public Property EmailTemplateInvoicePaymentProcessed As Guid?
        Get
            ' In design mode the getter returns a fixed parsed Guid without touching ItemModel or
            ' LKConfigurationViewModel, so a designer can render the field with no record loaded.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded ItemModel always takes precedence; the lookup view model is consulted only
            ' when there is no model.
            If ItemModel IsNot Nothing Then
                ' Both branches return ItemModel's own value, so an unset model field comes back
                ' as Nothing rather than falling through to the lookup.
                If ItemModel.EmailTemplateInvoicePaymentProcessed.HasValue Then
                    Return ItemModel.EmailTemplateInvoicePaymentProcessed
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Looked up by the property name as a string, so that key must match what
                    ' LKConfigurationViewModel holds for this field; a mismatch would come back as
                    ' whatever GetValue yields for an unknown key.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateInvoicePaymentProcessed")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' The setter works only on ItemModel and never consults LKConfigurationViewModel. The
            ' old value is read before ChangePropertyValue so PropertyModified can receive it.
            Dim o As Guid? = ItemModel.EmailTemplateInvoicePaymentProcessed
            ' The property notification is raised only when ChangePropertyValue returns True,
            ' which keeps a repeated assignment of the same value quiet for bindings.
            If ChangePropertyValue(ItemModel.EmailTemplateInvoicePaymentProcessed, value, "EmailTemplateInvoicePaymentProcessed") Then
                RaisePropertyChanged("EmailTemplateInvoicePaymentProcessed")
            End If
            ' Called even when ChangePropertyValue returned False, so every assignment is reported
            ' with its prior value.
            PropertyModified(Of Guid?)("EmailTemplateInvoicePaymentProcessed", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplateInvoicePaymentProcessed_Label "

    ''' <summary>
    ''' Same two-stage caption lookup as the other labels; the key passed to both calls is the field
    ''' name, and the English fallback differs only in spacing.
    ''' </summary>
    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed_Label As String
        Get
            Dim rtn As String = ""
            ' When no user-defined description is found, rtn is overwritten entirely by the text
            ' lookup.
            If Not UserGetLabelDsc("EmailTemplateInvoicePaymentProcessed", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateInvoicePaymentProcessed", "Email Template Invoice Payment Processed")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateInvoicePaymentProcessed_IsChecked "

    ''' <summary>
    ''' True only while a processed-payment template Guid is held; there is no separate flag to keep
    ''' in sync.
    ''' </summary>
    Public Property EmailTemplateInvoicePaymentProcessed_IsChecked As Boolean
        Get
            Return EmailTemplateInvoicePaymentProcessed.HasValue
        End Get
        Set(value As Boolean)
            ' Old check state for PropertyModified, taken before the value can be cleared.
            Dim o As Boolean = EmailTemplateInvoicePaymentProcessed.HasValue
            If Not value Then
                ' Clearing through the property rather than ItemModel directly means
                ' ChangePropertyValue and the value's own notification both run.
                EmailTemplateInvoicePaymentProcessed = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplateInvoicePaymentProcessed_IsChecked")
            ' Needed because clearing the value can flip the Insert-mode visibility from True to
            ' False.
            RaisePropertyChanged("EmailTemplateInvoicePaymentProcessed_Visible")
            PropertyModified(Of Boolean)("EmailTemplateInvoicePaymentProcessed_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplateInvoicePaymentProcessed_Visible "

    ''' <summary>
    ''' Hide and Show override everything; under Inherit, a new record hides the field until a value
    ''' exists, and an existing record always shows it.
    ''' </summary>
    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateInvoicePaymentProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' For example, in Insert mode with the template cleared through its check
                        ' box, this returns False and the field disappears.
                        If Not EmailTemplateInvoicePaymentProcessed.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Fallback for any visibility result outside the three handled cases.
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplateInvoicePaymentProcessed_ToolTip "

    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed_ToolTip As String
        Get
            ' Whatever UserDefinedToolTip returns is used as-is unless it compares equal to "".
            Dim rtn As String = UserDefinedToolTip("EmailTemplateInvoicePaymentProcessed")
            If rtn = "" Then rtn = "Enter EmailTemplateInvoicePaymentProcessed"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplateNewAccount "
    ''' <summary>
    ''' Table and column names are repeated here as strings, independent of the property name.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateNewAccount")>
    Public Property EmailTemplateNewAccount As Guid?
        Get
            ' Design-time shortcut: returns a fixed value before any model or lookup access.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ItemModel is Nothing, the value comes from the lookup view model instead, and
            ' from nowhere if that is also Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplateNewAccount.HasValue Then
                    Return ItemModel.EmailTemplateNewAccount
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' The string key must stay identical to the property name used elsewhere in
                    ' this property.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateNewAccount")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Reads ItemModel directly, so this setter relies on a model being loaded.
            Dim o As Guid? = ItemModel.EmailTemplateNewAccount
            ' ChangePropertyValue receives the model field, the new value and the name; only its
            ' True result triggers the notification below.
            If ChangePropertyValue(ItemModel.EmailTemplateNewAccount, value, "EmailTemplateNewAccount") Then
                RaisePropertyChanged("EmailTemplateNewAccount")
            End If
            ' The old value travels to PropertyModified whether or not anything changed.
            PropertyModified(Of Guid?)("EmailTemplateNewAccount", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplateNewAccount_Label "

    ''' <summary>
    ''' Caption comes from the user's label description when UserGetLabelDsc returns True, else from
    ''' GetTextString with a spaced default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewAccount_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplateNewAccount", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateNewAccount", "Email Template New Account")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateNewAccount_IsChecked "

    ''' <summary>
    ''' Mirrors the presence of a new-account template; reading it re-evaluates the value property
    ''' each time, including the design-mode branch.
    ''' </summary>
    Public Property EmailTemplateNewAccount_IsChecked As Boolean
        Get
            Return EmailTemplateNewAccount.HasValue
        End Get
        Set(value As Boolean)
            ' Before-state snapshot for PropertyModified.
            Dim o As Boolean = EmailTemplateNewAccount.HasValue
            If Not value Then
                ' Only unchecking changes data; checking leaves the value as it is.
                EmailTemplateNewAccount = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplateNewAccount_IsChecked")
            ' Keeps the bound visibility current once the value may have been cleared.
            RaisePropertyChanged("EmailTemplateNewAccount_Visible")
            PropertyModified(Of Boolean)("EmailTemplateNewAccount_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplateNewAccount_Visible "

    ''' <summary>
    ''' User code can force the field hidden or shown; otherwise visibility depends on ViewMode and,
    ''' in Insert only, on a value being present.
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewAccount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateNewAccount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Insert mode without a template Guid returns False, so a fresh record
                        ' hides this field until one is set.
                        If Not EmailTemplateNewAccount.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any unhandled visibility result hides the field.
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplateNewAccount_ToolTip "

    Public ReadOnly Property EmailTemplateNewAccount_ToolTip As String
        Get
            ' A user-defined tooltip takes priority over the generic prompt below.
            Dim rtn As String = UserDefinedToolTip("EmailTemplateNewAccount")
            If rtn = "" Then rtn = "Enter EmailTemplateNewAccount"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplatePaymentAndScheduleSuccess "
    ''' <summary>
    ''' Column binding strings for the payment-and-schedule template.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplatePaymentAndScheduleSuccess")>
    Public Property EmailTemplatePaymentAndScheduleSuccess As Guid?
        Get
            ' Design mode never reaches ItemModel, so the designer works without data.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Model first; the lookup path is used only when no record model is loaded.
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplatePaymentAndScheduleSuccess.HasValue Then
                    Return ItemModel.EmailTemplatePaymentAndScheduleSuccess
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Name-keyed lookup; the string must match the lookup's key for this field.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplatePaymentAndScheduleSuccess")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Old value captured before ChangePropertyValue can modify the model field.
            Dim o As Guid? = ItemModel.EmailTemplatePaymentAndScheduleSuccess
            ' A False result from ChangePropertyValue suppresses this notification but not the
            ' PropertyModified call after it.
            If ChangePropertyValue(ItemModel.EmailTemplatePaymentAndScheduleSuccess, value, "EmailTemplatePaymentAndScheduleSuccess") Then
                RaisePropertyChanged("EmailTemplatePaymentAndScheduleSuccess")
            End If
            PropertyModified(Of Guid?)("EmailTemplatePaymentAndScheduleSuccess", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplatePaymentAndScheduleSuccess_Label "

    ''' <summary>
    ''' Two-source caption: the user description, or the text lookup with its English default.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplatePaymentAndScheduleSuccess", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplatePaymentAndScheduleSuccess", "Email Template Payment And Schedule Success")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplatePaymentAndScheduleSuccess_IsChecked "

    ''' <summary>
    ''' Derived from HasValue on the template value; nothing is stored for the check box itself.
    ''' </summary>
    Public Property EmailTemplatePaymentAndScheduleSuccess_IsChecked As Boolean
        Get
            Return EmailTemplatePaymentAndScheduleSuccess.HasValue
        End Get
        Set(value As Boolean)
            Dim o As Boolean = EmailTemplatePaymentAndScheduleSuccess.HasValue
            If Not value Then
                ' Goes through the value setter, so ItemModel is updated and that property's
                ' change notification and PropertyModified call also run.
                EmailTemplatePaymentAndScheduleSuccess = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplatePaymentAndScheduleSuccess_IsChecked")
            ' Visibility is tied to the value in Insert mode, so it is refreshed with the check
            ' box.
            RaisePropertyChanged("EmailTemplatePaymentAndScheduleSuccess_Visible")
            PropertyModified(Of Boolean)("EmailTemplatePaymentAndScheduleSuccess_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplatePaymentAndScheduleSuccess_Visible "

    ''' <summary>
    ''' Forced Hide or Show from user code wins; Inherit shows the field outside Insert, and in
    ''' Insert only once a template exists.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplatePaymentAndScheduleSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Example: ViewMode Insert, Inherit, value Nothing gives False. The same
                        ' record after saving, no longer in Insert, gives True.
                        If Not EmailTemplatePaymentAndScheduleSuccess.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplatePaymentAndScheduleSuccess_ToolTip "

    ''' <summary>
    ''' Falls back to the generic prompt when the user-defined tooltip compares equal to "".
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess_ToolTip As String
        Get
            Dim rtn As String = UserDefinedToolTip("EmailTemplatePaymentAndScheduleSuccess")
            If rtn = "" Then rtn = "Enter EmailTemplatePaymentAndScheduleSuccess"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplatePaymentSuccess "
    ''' <summary>
    ''' Attribute strings name the table and column for this template.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplatePaymentSuccess")>
    Public Property EmailTemplatePaymentSuccess As Guid?
        Get
            ' Design mode returns a fixed value before any model access.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model's value, set or not, is returned; the lookup is reached only without
            ' a model.
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplatePaymentSuccess.HasValue Then
                    Return ItemModel.EmailTemplatePaymentSuccess
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Lookup by property-name string when no ItemModel is present.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplatePaymentSuccess")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Previous value for PropertyModified, read straight from ItemModel.
            Dim o As Guid? = ItemModel.EmailTemplatePaymentSuccess
            ' A change notification follows only when ChangePropertyValue reports True.
            If ChangePropertyValue(ItemModel.EmailTemplatePaymentSuccess, value, "EmailTemplatePaymentSuccess") Then
                RaisePropertyChanged("EmailTemplatePaymentSuccess")
            End If
            PropertyModified(Of Guid?)("EmailTemplatePaymentSuccess", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplatePaymentSuccess_Label "

    ''' <summary>
    ''' Caption from the user label when available, else the localized text with its English
    ''' default.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentSuccess_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplatePaymentSuccess", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplatePaymentSuccess", "Email Template Payment Success")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplatePaymentSuccess_IsChecked "

    ''' <summary>
    ''' Checked exactly when a payment-success template Guid is present.
    ''' </summary>
    Public Property EmailTemplatePaymentSuccess_IsChecked As Boolean
        Get
            Return EmailTemplatePaymentSuccess.HasValue
        End Get
        Set(value As Boolean)
            Dim o As Boolean = EmailTemplatePaymentSuccess.HasValue
            If Not value Then
                ' Clearing reuses the value setter so the model and notifications stay consistent.
                EmailTemplatePaymentSuccess = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplatePaymentSuccess_IsChecked")
            ' Raised alongside the check box because Insert-mode visibility depends on the value.
            RaisePropertyChanged("EmailTemplatePaymentSuccess_Visible")
            PropertyModified(Of Boolean)("EmailTemplatePaymentSuccess_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplatePaymentSuccess_Visible "

    ''' <summary>
    ''' User-code visibility first; under Inherit, Insert mode needs a value, other modes always
    ''' show the field.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplatePaymentSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' An unset value in Insert mode hides the field.
                        If Not EmailTemplatePaymentSuccess.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Unrecognised visibility results hide the field.
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplatePaymentSuccess_ToolTip "

    Public ReadOnly Property EmailTemplatePaymentSuccess_ToolTip As String
        Get
            ' An empty or Nothing tooltip from user definitions is replaced by the generic prompt.
            Dim rtn As String = UserDefinedToolTip("EmailTemplatePaymentSuccess")
            If rtn = "" Then rtn = "Enter EmailTemplatePaymentSuccess"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplateScheduledPayment "
    ''' <summary>
    ''' Table and column strings for the scheduled-payment template.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateScheduledPayment")>
    Public Property EmailTemplateScheduledPayment As Guid?
        Get
            ' Fixed design-time value, returned without touching ItemModel.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplateScheduledPayment.HasValue Then
                    Return ItemModel.EmailTemplateScheduledPayment
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Reached only when ItemModel is Nothing; keyed by the property name.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateScheduledPayment")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Old value snapshot taken from ItemModel before the change.
            Dim o As Guid? = ItemModel.EmailTemplateScheduledPayment
            ' Notification only on a reported change; PropertyModified follows regardless.
            If ChangePropertyValue(ItemModel.EmailTemplateScheduledPayment, value, "EmailTemplateScheduledPayment") Then
                RaisePropertyChanged("EmailTemplateScheduledPayment")
            End If
            PropertyModified(Of Guid?)("EmailTemplateScheduledPayment", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplateScheduledPayment_Label "

    ''' <summary>
    ''' User label description first, then the text lookup with a spaced English default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPayment_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplateScheduledPayment", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateScheduledPayment", "Email Template Scheduled Payment")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateScheduledPayment_IsChecked "

    ''' <summary>
    ''' Reflects only whether the scheduled-payment template has a value.
    ''' </summary>
    Public Property EmailTemplateScheduledPayment_IsChecked As Boolean
        Get
            Return EmailTemplateScheduledPayment.HasValue
        End Get
        Set(value As Boolean)
            Dim o As Boolean = EmailTemplateScheduledPayment.HasValue
            If Not value Then
                ' Unchecking clears through the property setter; checking leaves the value
                ' untouched.
                EmailTemplateScheduledPayment = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplateScheduledPayment_IsChecked")
            ' Visible is re-read because clearing can hide the field in Insert mode.
            RaisePropertyChanged("EmailTemplateScheduledPayment_Visible")
            PropertyModified(Of Boolean)("EmailTemplateScheduledPayment_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplateScheduledPayment_Visible "

    ''' <summary>
    ''' Explicit user-code visibility wins; Inherit depends on ViewMode, and in Insert also on a
    ''' value.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateScheduledPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' For Insert, the field stays hidden until a scheduled-payment template is
                        ' chosen.
                        If Not EmailTemplateScheduledPayment.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplateScheduledPayment_ToolTip "

    Public ReadOnly Property EmailTemplateScheduledPayment_ToolTip As String
        Get
            ' User-defined tooltip, with the generic prompt when it compares equal to "".
            Dim rtn As String = UserDefinedToolTip("EmailTemplateScheduledPayment")
            If rtn = "" Then rtn = "Enter EmailTemplateScheduledPayment"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplateScheduledPaymentProcessed "
    ''' <summary>
    ''' Column mapping strings for the processed scheduled-payment template.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateScheduledPaymentProcessed")>
    Public Property EmailTemplateScheduledPaymentProcessed As Guid?
        Get
            ' The design-time branch bypasses both data sources.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplateScheduledPaymentProcessed.HasValue Then
                    Return ItemModel.EmailTemplateScheduledPaymentProcessed
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Name-keyed fallback used only without a loaded ItemModel.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateScheduledPaymentProcessed")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Setter depends on ItemModel; the previous value goes to PropertyModified.
            Dim o As Guid? = ItemModel.EmailTemplateScheduledPaymentProcessed
            If ChangePropertyValue(ItemModel.EmailTemplateScheduledPaymentProcessed, value, "EmailTemplateScheduledPaymentProcessed") Then
                RaisePropertyChanged("EmailTemplateScheduledPaymentProcessed")
            End If
            PropertyModified(Of Guid?)("EmailTemplateScheduledPaymentProcessed", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplateScheduledPaymentProcessed_Label "

    ''' <summary>
    ''' Same caption resolution: user description, else text lookup with default phrase.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplateScheduledPaymentProcessed", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateScheduledPaymentProcessed", "Email Template Scheduled Payment Processed")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateScheduledPaymentProcessed_IsChecked "

    Public Property EmailTemplateScheduledPaymentProcessed_IsChecked As Boolean
        Get
            ' True while a processed-schedule template Guid is assigned.
            Return EmailTemplateScheduledPaymentProcessed.HasValue
        End Get
        Set(value As Boolean)
            Dim o As Boolean = EmailTemplateScheduledPaymentProcessed.HasValue
            If Not value Then
                ' Clearing via the value property keeps model update and notifications in one
                ' place.
                EmailTemplateScheduledPaymentProcessed = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplateScheduledPaymentProcessed_IsChecked")
            RaisePropertyChanged("EmailTemplateScheduledPaymentProcessed_Visible")
            PropertyModified(Of Boolean)("EmailTemplateScheduledPaymentProcessed_IsChecked", o, True)
        End Set
    End Property

#End Region

#Region " EmailTemplateScheduledPaymentProcessed_Visible "

    ''' <summary>
    ''' User-code Hide or Show decide outright; Inherit hides only an empty value during Insert.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateScheduledPaymentProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' With ViewMode Insert and no value, the field is hidden.
                        If Not EmailTemplateScheduledPaymentProcessed.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " EmailTemplateScheduledPaymentProcessed_ToolTip "

    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed_ToolTip As String
        Get
            ' Generic prompt used when no user-defined tooltip text exists.
            Dim rtn As String = UserDefinedToolTip("EmailTemplateScheduledPaymentProcessed")
            If rtn = "" Then rtn = "Enter EmailTemplateScheduledPaymentProcessed"
            Return rtn
        End Get
    End Property
#End Region

#Region " EmailTemplateScheduledPaymentAmended "
    ''' <summary>
    ''' Table and column strings for the amended scheduled-payment template.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateScheduledPaymentAmended")>
    Public Property EmailTemplateScheduledPaymentAmended As Guid?
        Get
            ' Returns the design-time value without reading ItemModel.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.EmailTemplateScheduledPaymentAmended.HasValue Then
                    Return ItemModel.EmailTemplateScheduledPaymentAmended
                Else
                    Return Nothing
                End If
            Else
                If LKConfigurationViewModel IsNot Nothing Then
                    ' Lookup fallback, keyed by property name, when ItemModel is Nothing.
                    Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateScheduledPaymentAmended")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' The amended template's prior value is read from ItemModel for PropertyModified.
            Dim o As Guid? = ItemModel.EmailTemplateScheduledPaymentAmended
            ' The property notification is sent only when ChangePropertyValue returns True.
            If ChangePropertyValue(ItemModel.EmailTemplateScheduledPaymentAmended, value, "EmailTemplateScheduledPaymentAmended") Then
                RaisePropertyChanged("EmailTemplateScheduledPaymentAmended")
            End If
            PropertyModified(Of Guid?)("EmailTemplateScheduledPaymentAmended", o, True)
        End Set
    End Property
#End Region

#Region " EmailTemplateScheduledPaymentAmended_Label "

    ''' <summary>
    ''' Caption from the user's label description, else the text lookup with the English default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentAmended_Label As String
        Get
            Dim rtn As String = ""
            If Not UserGetLabelDsc("EmailTemplateScheduledPaymentAmended", rtn) Then
                rtn = EnsembleViewModel.GetTextString("EmailTemplateScheduledPaymentAmended", "Email Template Scheduled Payment Amended")
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " EmailTemplateScheduledPaymentAmended_IsChecked "

    ''' <summary>
    ''' Mirrors HasValue of the amended-payment template; it has no backing field.
    ''' </summary>
    Public Property EmailTemplateScheduledPaymentAmended_IsChecked As Boolean
        Get
            Return EmailTemplateScheduledPaymentAmended.HasValue
        End Get
        Set(value As Boolean)
            Dim o As Boolean = EmailTemplateScheduledPaymentAmended.HasValue
            If Not value Then
                ' Unchecking sets the template to Nothing through its setter; checking changes
                ' nothing.
                EmailTemplateScheduledPaymentAmended = Nothing
            Else
            End If
            RaisePropertyChanged("EmailTemplateScheduledPaymentAmended_IsChecked")
            ' Raised with the check box so a bound visibility refreshes after the value may be
            ' cleared.
            RaisePropertyChanged("EmailTemplateScheduledPaymentAmended_Visible")
            PropertyModified(Of Boolean)("EmailTemplateScheduledPaymentAmended_IsChecked", o, True)
        End Set
    End Property

#End Region

#End Region

End Class
