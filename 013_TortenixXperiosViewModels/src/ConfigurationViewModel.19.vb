' Exposes a set of configuration settings from the underlying item model to bound views. Most
' settings appear as a value property with companion Label, Visible and ToolTip properties, and
' one setting also has a Formatted string. Value getters read from MyBase.ItemModel, and fall back
' to fixed defaults in design mode or when no model is loaded. Setters go through
' ChangePropertyValue, raise PropertyChanged only when that call returns True, and then report the
' prior value through PropertyModified. Captions and tooltips come first from base-class overrides
' and otherwise from XperiosLanguage keyed by the setting name. Visibility asks a user code check
' first and falls back to view mode only when that check is Notspecified.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel



#Region "Properties"

    ''' <summary>
    ''' Only the tooltip companion of RequestConsentToSMSGiven is defined here. It uses the same
    ''' override-first, language-lookup-second sequence as every other ToolTip property below.
    ''' </summary>
    Public ReadOnly Property RequestConsentToSMSGiven_ToolTip As String
        Get
            ' UserDefinedToolTip is asked for an override by setting name, and an empty result is
            ' treated as no override being set.
            Dim strWithRes As String = MyBase.UserDefinedToolTip("RequestConsentToSMSGiven")
            ' The VB String = operator treats Nothing as equal to an empty string, so a Nothing
            ' result from UserDefinedToolTip also falls through to the language lookup instead of
            ' being returned.
            If (strWithRes = "") Then

                ' The lookup key is the setting name plus _ToolTip, which keeps it separate from
                ' the label key. The second argument is the default English text passed along with
                ' the key.
                Return XperiosLanguage.GetLanguageString("RequestConsentToSMSGiven_ToolTip", "Enter Request Consent To SMSGiven")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the tblConfiguration table and its
    ''' SchoolsConfirmDiary field. The same text is passed as a literal to ChangePropertyValue,
    ''' RaisePropertyChanged, PropertyModified and the label, visibility and tooltip lookups.
    ''' Renaming the property without updating every literal would silently break notifications and
    ''' overrides for it.
    ''' </summary>
    <VSEditor("tblConfiguration", "SchoolsConfirmDiary")>
    Public Property SchoolsConfirmDiary As Boolean
        Get
            ' Design-time previews get a fixed value without touching ItemModel, so a designer can
            ' render the view with no data loaded. For a Boolean setting that value is False.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' With no model loaded, the getter returns False rather than dereferencing Nothing.
            ' Bindings evaluated before a record is assigned still receive a value.
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SchoolsConfirmDiary
            End If
        End Get
        Set(value As Boolean)
            ' Assignments made while ItemModel is Nothing are dropped without any notification,
            ' and PropertyModified is not called, so nothing records the attempted change.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            ' The prior value is read before ChangePropertyValue runs, because that call is handed
            ' the model field and the new value. Reading it afterwards might no longer give the
            ' original.
            Dim oldVal As Boolean = MyBase.ItemModel.SchoolsConfirmDiary
            ' ChangePropertyValue receives the model field, the new value and the property name,
            ' and only a True result raises PropertyChanged. Bound controls therefore refresh when
            ' the call reports a change.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SchoolsConfirmDiary, value, "SchoolsConfirmDiary")) Then
                RaisePropertyChanged("SchoolsConfirmDiary")

            End If
            ' PropertyModified runs on every assignment that gets past the model check, whether or
            ' not ChangePropertyValue reported a change. For example, assigning True while the
            ' model already holds True may skip RaisePropertyChanged, yet PropertyModified is
            ' still called with oldVal True and the flag True.
            Me.PropertyModified(Of Boolean)("SchoolsConfirmDiary", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption text for the SchoolsConfirmDiary field, resolved on each read with no caching.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary_Label As String
        Get
            Dim strWithRes As String = ""
            ' UserGetLabelDsc returns True when it supplies an override and fills strWithRes
            ' through its second argument. strWithRes starts as an empty string, so it has a
            ' defined value even if the call leaves it untouched.
            If (Not MyBase.UserGetLabelDsc("SchoolsConfirmDiary", strWithRes)) Then

                ' The label key is the bare setting name, while tooltips append _ToolTip, so one
                ' setting's label and tooltip translations never collide.
                Return XperiosLanguage.GetLanguageString("SchoolsConfirmDiary", "Schools Confirm Diary")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: an explicit answer from user code, then view mode.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary_Visible As Boolean
        Get

            ' UserCodeCheckVisibility has the first say. Hide or Show from it wins regardless of
            ' view mode or the setting's value.
            Select Case MyBase.UserCodeCheckVisibility("SchoolsConfirmDiary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' The view mode is consulted only when the user code leaves this setting
                ' Notspecified.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this setting both Browse and every other mode return True, so an
                    ' unspecified check always yields visible. Compare
                    ' SchoolsConfirmEmailFrequency_Visible, where the Browse branch adds a value
                    ' test.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, and such a value hides the field.
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Same lookup sequence as RequestConsentToSMSGiven_ToolTip, with SchoolsConfirmDiary as the
    ''' override name and SchoolsConfirmDiary_ToolTip as the language key.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmDiary_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SchoolsConfirmDiary")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SchoolsConfirmDiary_ToolTip", "Enter Schools Confirm Diary")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Integer setting. Zero matters to SchoolsConfirmEmailFrequency_Visible, which hides the field
    ''' in Browse mode when the value is 0.
    ''' </summary>
    <VSEditor("tblConfiguration", "SchoolsConfirmEmailFrequency")>
    Public Property SchoolsConfirmEmailFrequency As Integer
        Get
            ' Design mode returns 1 while a missing model returns 0. When the user code check is
            ' Notspecified, the Browse-mode zero test therefore hides the field with no model but
            ' not in a design preview.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return 0
            Else
                Return MyBase.ItemModel.SchoolsConfirmEmailFrequency
            End If
        End Get
        Set(value As Integer)
            ' As with the Boolean settings, nothing is written or reported until a model exists.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            ' oldVal is what PropertyModified receives. For example, changing the frequency from 0
            ' to 7 reports 0 as the prior value.
            Dim oldVal As Integer = MyBase.ItemModel.SchoolsConfirmEmailFrequency
            If (Me.ChangePropertyValue(Of Integer)(MyBase.ItemModel.SchoolsConfirmEmailFrequency, value, "SchoolsConfirmEmailFrequency")) Then
                RaisePropertyChanged("SchoolsConfirmEmailFrequency")

            End If
            ' Called even when ChangePropertyValue returns False. The type argument Integer
            ' matches both oldVal and the property.
            Me.PropertyModified(Of Integer)("SchoolsConfirmEmailFrequency", oldVal, True)

        End Set
    End Property


    Public ReadOnly Property SchoolsConfirmEmailFrequency_Label As String
        Get
            Dim strWithRes As String = ""
            ' Same override-then-language lookup as the other labels, keyed on
            ' SchoolsConfirmEmailFrequency.
            If (Not MyBase.UserGetLabelDsc("SchoolsConfirmEmailFrequency", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SchoolsConfirmEmailFrequency", "Schools Confirm Email Frequency")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' The only visibility rule in this file that also depends on the setting's own value.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmEmailFrequency_Visible As Boolean
        Get

            ' An explicit Hide or Show from user code overrides the value test below.
            Select Case MyBase.UserCodeCheckVisibility("SchoolsConfirmEmailFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Only an unspecified user code check reaches the view mode and value tests.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Browse mode gets a value test, and every other mode shows the field
                    ' unconditionally.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The value is read through the SchoolsConfirmEmailFrequency property,
                            ' not the model directly, so the design-mode 1 and the no-model 0
                            ' apply here too.
                            Select Case Me.SchoolsConfirmEmailFrequency
                                ' In Browse mode a frequency of 0 hides the field. For example,
                                ' Browse with 0 gives False, and Browse with 3 gives True.
                                Case 0
                                    Return False

                                Case Else
                                    Return True

                            End Select
                        ' Any mode other than Browse shows the field regardless of its value. For
                        ' example, a non-Browse mode with a frequency of 0 gives True.
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only for a user code result outside Hide, Show and Notspecified.
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Same lookup sequence as the other ToolTip properties, with
    ''' SchoolsConfirmEmailFrequency_ToolTip as the language key.
    ''' </summary>
    Public ReadOnly Property SchoolsConfirmEmailFrequency_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SchoolsConfirmEmailFrequency")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SchoolsConfirmEmailFrequency_ToolTip", "Enter Schools Confirm Email Frequency")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Stored as Byte, so the value is confined to 0–255. The getter, setter, oldVal and
    ''' PropertyModified type argument all use Byte so the types line up.
    ''' </summary>
    <VSEditor("tblConfiguration", "SchoolYear1Age")>
    Public Property SchoolYear1Age As Byte
        Get
            ' In design mode the literal 1 is converted to Byte and returned; with no model the
            ' getter returns 0.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return 0
            Else
                Return MyBase.ItemModel.SchoolYear1Age
            End If
        End Get
        Set(value As Byte)
            ' No model means the assignment is ignored, so a value bound before a record loads is
            ' not kept anywhere.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            ' oldVal is declared as Byte so the PropertyModified call below can use Of Byte
            ' without conversion.
            Dim oldVal As Byte = MyBase.ItemModel.SchoolYear1Age
            If (Me.ChangePropertyValue(Of Byte)(MyBase.ItemModel.SchoolYear1Age, value, "SchoolYear1Age")) Then
                RaisePropertyChanged("SchoolYear1Age")

            End If
            ' Reported even when ChangePropertyValue returned False, as with every setter in this
            ' file.
            Me.PropertyModified(Of Byte)("SchoolYear1Age", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption for SchoolYear1Age. The English text passed to the language lookup is "School Year 1
    ''' Age".
    ''' </summary>
    Public ReadOnly Property SchoolYear1Age_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SchoolYear1Age", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SchoolYear1Age", "School Year 1 Age")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Same two-stage rule as SchoolsConfirmDiary_Visible, with no value test. The age is shown
    ''' even when it is 0.
    ''' </summary>
    Public ReadOnly Property SchoolYear1Age_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SchoolYear1Age")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            ' Hidden only for a user code result outside the three handled values.
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SchoolYear1Age_ToolTip when no override text exists.
    ''' </summary>
    Public ReadOnly Property SchoolYear1Age_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SchoolYear1Age")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SchoolYear1Age_ToolTip", "Enter School Year 1 Age")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to the SendEmailOnInvRecalc field of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendEmailOnInvRecalc")>
    Public Property SendEmailOnInvRecalc As Boolean
        Get
            ' False in design mode, matching the no-model default, so previews and unloaded views
            ' read the same.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendEmailOnInvRecalc
            End If
        End Get
        Set(value As Boolean)
            ' The early return keeps the setter from dereferencing a missing model.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendEmailOnInvRecalc
            ' Only a True result from ChangePropertyValue notifies bindings of this property.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendEmailOnInvRecalc, value, "SendEmailOnInvRecalc")) Then
                RaisePropertyChanged("SendEmailOnInvRecalc")

            End If
            ' Prior value and property name go to PropertyModified after any notification.
            Me.PropertyModified(Of Boolean)("SendEmailOnInvRecalc", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption resolved from a UserGetLabelDsc override first, then from XperiosLanguage under the
    ''' key SendEmailOnInvRecalc.
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendEmailOnInvRecalc", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendEmailOnInvRecalc", "Send Email On Inv Recalc")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Visible unless user code returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendEmailOnInvRecalc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip override first, then the SendEmailOnInvRecalc_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendEmailOnInvRecalc")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendEmailOnInvRecalc_ToolTip", "Enter Send Email On Inv Recalc")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' This flag and SendFeesAppliedEmailToOrganisation are separate model fields. Neither setter
    ''' reads or changes the other, so both can be True at once.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendFeesAppliedEmailToIndividuals")>
    Public Property SendFeesAppliedEmailToIndividuals As Boolean
        Get
            ' Design mode returns False without touching ItemModel.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendFeesAppliedEmailToIndividuals
            End If
        End Get
        Set(value As Boolean)
            ' Assignments made while no model is attached are discarded.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendFeesAppliedEmailToIndividuals
            ' Notification depends on ChangePropertyValue's result, and the property name passed
            ' there must match the one raised below.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendFeesAppliedEmailToIndividuals, value, "SendFeesAppliedEmailToIndividuals")) Then
                RaisePropertyChanged("SendFeesAppliedEmailToIndividuals")

            End If
            ' PropertyModified is called regardless of whether a change was reported.
            Me.PropertyModified(Of Boolean)("SendFeesAppliedEmailToIndividuals", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Label key SendFeesAppliedEmailToIndividuals, with its English text as the second argument.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendFeesAppliedEmailToIndividuals", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals", "Send Fees Applied Email To Individuals")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Same unconditional-visible fallback as the other Boolean flags when user code does not
    ''' decide.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendFeesAppliedEmailToIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendFeesAppliedEmailToIndividuals_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendFeesAppliedEmailToIndividuals")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals_ToolTip", "Enter Send Fees Applied Email To Individuals")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Independent of SendFeesAppliedEmailToIndividuals, with its own model field and
    ''' notifications.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendFeesAppliedEmailToOrganisation")>
    Public Property SendFeesAppliedEmailToOrganisation As Boolean
        Get
            ' False in design mode and, just below, False with no model.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendFeesAppliedEmailToOrganisation
            End If
        End Get
        Set(value As Boolean)
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendFeesAppliedEmailToOrganisation
            ' Only this property's name is raised, since no companion here is derived from its
            ' value.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendFeesAppliedEmailToOrganisation, value, "SendFeesAppliedEmailToOrganisation")) Then
                RaisePropertyChanged("SendFeesAppliedEmailToOrganisation")

            End If
            ' Reports the captured prior value even when the assignment left it unchanged.
            Me.PropertyModified(Of Boolean)("SendFeesAppliedEmailToOrganisation", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption for the organisation flag, resolved the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendFeesAppliedEmailToOrganisation", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation", "Send Fees Applied Email To Organisation")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Shown unless user code explicitly hides it.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendFeesAppliedEmailToOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendFeesAppliedEmailToOrganisation_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendFeesAppliedEmailToOrganisation")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation_ToolTip", "Enter Send Fees Applied Email To Organisation")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' This flag and SendPaymentScheduleStatusEmail are stored and set independently.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendPaymentScheduleChangedEmail")>
    Public Property SendPaymentScheduleChangedEmail As Boolean
        Get
            ' Design mode yields False without touching ItemModel.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendPaymentScheduleChangedEmail
            End If
        End Get
        Set(value As Boolean)
            ' No model means no write and no PropertyModified call.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendPaymentScheduleChangedEmail
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendPaymentScheduleChangedEmail, value, "SendPaymentScheduleChangedEmail")) Then
                RaisePropertyChanged("SendPaymentScheduleChangedEmail")

            End If
            ' The prior value goes to PropertyModified on every assignment that passes the model
            ' check.
            Me.PropertyModified(Of Boolean)("SendPaymentScheduleChangedEmail", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Label override first, then the SendPaymentScheduleChangedEmail language key.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleChangedEmail_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendPaymentScheduleChangedEmail", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail", "Send Payment Schedule Changed Email")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so only user code can hide this field.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleChangedEmail_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendPaymentScheduleChangedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendPaymentScheduleChangedEmail_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleChangedEmail_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendPaymentScheduleChangedEmail")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail_ToolTip", "Enter Send Payment Schedule Changed Email")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag for the SendPaymentScheduleStatusEmail field. Its get and set follow the same
    ''' sequence as SendPaymentScheduleChangedEmail.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendPaymentScheduleStatusEmail")>
    Public Property SendPaymentScheduleStatusEmail As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendPaymentScheduleStatusEmail
            End If
        End Get
        Set(value As Boolean)
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendPaymentScheduleStatusEmail
            ' The literal name passed here must match the RaisePropertyChanged and
            ' PropertyModified names for overrides and notifications to line up.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendPaymentScheduleStatusEmail, value, "SendPaymentScheduleStatusEmail")) Then
                RaisePropertyChanged("SendPaymentScheduleStatusEmail")

            End If
            Me.PropertyModified(Of Boolean)("SendPaymentScheduleStatusEmail", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption lookup keyed on SendPaymentScheduleStatusEmail.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleStatusEmail_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendPaymentScheduleStatusEmail", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendPaymentScheduleStatusEmail", "Send Payment Schedule Status Email")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Visible unless user code returns Hide or an unrecognised result.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleStatusEmail_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendPaymentScheduleStatusEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendPaymentScheduleStatusEmail_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendPaymentScheduleStatusEmail_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendPaymentScheduleStatusEmail")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendPaymentScheduleStatusEmail_ToolTip", "Enter Send Payment Schedule Status Email")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' This flag and SendScheduledPaymentProcessedEmail are independent fields, and changing one
    ''' does not notify bindings of the other.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendScheduledPaymentEmail")>
    Public Property SendScheduledPaymentEmail As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendScheduledPaymentEmail
            End If
        End Get
        Set(value As Boolean)
            ' The setter does nothing until a model is assigned.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendScheduledPaymentEmail
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendScheduledPaymentEmail, value, "SendScheduledPaymentEmail")) Then
                RaisePropertyChanged("SendScheduledPaymentEmail")

            End If
            ' Called after the conditional notification, whatever ChangePropertyValue returned.
            Me.PropertyModified(Of Boolean)("SendScheduledPaymentEmail", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Label key SendScheduledPaymentEmail.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendScheduledPaymentEmail", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendScheduledPaymentEmail", "Send Scheduled Payment Email")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Only an explicit Hide or an unrecognised user code result hides this field.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendScheduledPaymentEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendScheduledPaymentEmail_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentEmail_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendScheduledPaymentEmail")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendScheduledPaymentEmail_ToolTip", "Enter Send Scheduled Payment Email")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to SendScheduledPaymentProcessedEmail in tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "SendScheduledPaymentProcessedEmail")>
    Public Property SendScheduledPaymentProcessedEmail As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.SendScheduledPaymentProcessedEmail
            End If
        End Get
        Set(value As Boolean)
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.SendScheduledPaymentProcessedEmail
            ' PropertyChanged is raised only on a reported change.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.SendScheduledPaymentProcessedEmail, value, "SendScheduledPaymentProcessedEmail")) Then
                RaisePropertyChanged("SendScheduledPaymentProcessedEmail")

            End If
            ' The prior value is reported even for a no-op assignment.
            Me.PropertyModified(Of Boolean)("SendScheduledPaymentProcessedEmail", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Label key SendScheduledPaymentProcessedEmail.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SendScheduledPaymentProcessedEmail", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("SendScheduledPaymentProcessedEmail", "Send Scheduled Payment Processed Email")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Same two-stage visibility as the other Boolean flags.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("SendScheduledPaymentProcessedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on SendScheduledPaymentProcessedEmail_ToolTip.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("SendScheduledPaymentProcessedEmail")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("SendScheduledPaymentProcessedEmail_ToolTip", "Enter Send Scheduled Payment Processed Email")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to the ShowIncomeOnPayClaim field. False in design mode and with no
    ''' model.
    ''' </summary>
    <VSEditor("tblConfiguration", "ShowIncomeOnPayClaim")>
    Public Property ShowIncomeOnPayClaim As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.ShowIncomeOnPayClaim
            End If
        End Get
        Set(value As Boolean)
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.ShowIncomeOnPayClaim
            ' A True result from ChangePropertyValue is the only path to RaisePropertyChanged
            ' here.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.ShowIncomeOnPayClaim, value, "ShowIncomeOnPayClaim")) Then
                RaisePropertyChanged("ShowIncomeOnPayClaim")

            End If
            ' Prior value reported after the notification step.
            Me.PropertyModified(Of Boolean)("ShowIncomeOnPayClaim", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Label key ShowIncomeOnPayClaim.
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("ShowIncomeOnPayClaim", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("ShowIncomeOnPayClaim", "Show Income On Pay Claim")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Visible unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("ShowIncomeOnPayClaim")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on ShowIncomeOnPayClaim_ToolTip.
    ''' </summary>
    Public ReadOnly Property ShowIncomeOnPayClaim_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("ShowIncomeOnPayClaim")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("ShowIncomeOnPayClaim_ToolTip", "Enter Show Income On Pay Claim")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to the ShowSLASignedOnSchedules field of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "ShowSLASignedOnSchedules")>
    Public Property ShowSLASignedOnSchedules As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return False
            Else
                Return MyBase.ItemModel.ShowSLASignedOnSchedules
            End If
        End Get
        Set(value As Boolean)
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Boolean = MyBase.ItemModel.ShowSLASignedOnSchedules
            ' As elsewhere, only a reported change notifies bindings.
            If (Me.ChangePropertyValue(Of Boolean)(MyBase.ItemModel.ShowSLASignedOnSchedules, value, "ShowSLASignedOnSchedules")) Then
                RaisePropertyChanged("ShowSLASignedOnSchedules")

            End If
            ' PropertyModified receives the captured prior value on every assignment that passes
            ' the model check.
            Me.PropertyModified(Of Boolean)("ShowSLASignedOnSchedules", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption lookup keyed on ShowSLASignedOnSchedules.
    ''' </summary>
    Public ReadOnly Property ShowSLASignedOnSchedules_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("ShowSLASignedOnSchedules", strWithRes)) Then

                Return XperiosLanguage.GetLanguageString("ShowSLASignedOnSchedules", "Show SLASigned On Schedules")

            Else
                Return strWithRes
            End If
        End Get

    End Property

    ''' <summary>
    ''' Both view-mode branches show the field, so visibility rests on user code.
    ''' </summary>
    Public ReadOnly Property ShowSLASignedOnSchedules_Visible As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("ShowSLASignedOnSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get

    End Property


    ''' <summary>
    ''' Tooltip lookup keyed on ShowSLASignedOnSchedules_ToolTip.
    ''' </summary>
    Public ReadOnly Property ShowSLASignedOnSchedules_ToolTip As String
        Get
            Dim strWithRes As String = MyBase.UserDefinedToolTip("ShowSLASignedOnSchedules")
            If (strWithRes = "") Then

                Return XperiosLanguage.GetLanguageString("ShowSLASignedOnSchedules_ToolTip", "Enter Show SLASigned On Schedules")
            End If
            Return strWithRes
        End Get
    End Property

    ''' <summary>
    ''' Display string for SiblingDiscount. It has no setter and is refreshed by the SiblingDiscount
    ''' setter raising its name.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim strWithRes As String = ""
            ' UserGetFormattedValue gets the first chance to format the value and returns True
            ' with the text in strWithRes when it does.
            If (Not MyBase.UserGetFormattedValue("SiblingDiscount", strWithRes)) Then

                ' The interpolation formats the Single with the current culture, so 0.5 appears as
                ' "0.5" or "0,5" depending on the decimal separator. Reading through the property
                ' means design mode gives "1" and no model gives "0".
                Return $"{Me.SiblingDiscount}"
            Else
                Return strWithRes
            End If
        End Get
    End Property

    ''' <summary>
    ''' Single-valued setting, and the only one here with a Formatted companion.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscount")>
    Public Property SiblingDiscount As Single
        Get
            ' The literal 1 is converted to Single 1.0 in design mode, while no model gives 0.0F.
            ' The formatted string therefore shows "1" in a design preview.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            If (MyBase.ItemModel Is Nothing) Then
                Return 0.0F
            Else
                Return MyBase.ItemModel.SiblingDiscount
            End If
        End Get
        Set(value As Single)
            ' With no model, neither the value nor the formatted string is notified.
            If (MyBase.ItemModel Is Nothing) Then
                Return
            End If
            Dim oldVal As Single = MyBase.ItemModel.SiblingDiscount
            If (Me.ChangePropertyValue(Of Single)(MyBase.ItemModel.SiblingDiscount, value, "SiblingDiscount")) Then
                ' Both names are raised because SiblingDiscount_Formatted is derived from this
                ' value. Without the second call, a bound display string would keep showing the
                ' old number.
                RaisePropertyChanged("SiblingDiscount")
                RaisePropertyChanged("SiblingDiscount_Formatted")
            End If
            ' Single is used as the type argument so PropertyModified receives the prior value at
            ' the property's own precision.
            Me.PropertyModified(Of Single)("SiblingDiscount", oldVal, True)

        End Set
    End Property


    ''' <summary>
    ''' Caption for SiblingDiscount. No Visible or ToolTip companion is defined for it here.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim strWithRes As String = ""
            If (Not MyBase.UserGetLabelDsc("SiblingDiscount", strWithRes)) Then

                ' Falls back to the language string keyed on SiblingDiscount when no override
                ' label exists.
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")

            Else
                Return strWithRes
            End If
        End Get

    End Property


#End Region

End Class
