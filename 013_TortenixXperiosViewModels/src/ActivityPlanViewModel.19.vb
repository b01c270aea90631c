' Exposes columns of the service type linked through ServiceType_ServiceTypeLK as read-only
' view-model properties, returning a fixed placeholder instead when Bootstrapper reports design
' mode. Most values come with a _Label property and a _Visible property. The label first asks
' UserGetLabelDsc for an override and otherwise falls back to XperiosLanguage. Visibility lets
' UserCodeCheckVisibility force Hide or Show before default rules based on ViewMode and, for some
' text and number fields, on whether the value is empty or zero. StartDateOption and
' InvoiceFrequency also get _Formatted properties that turn the stored code into display text
' unless UserGetFormattedValue supplies one. Nothing here writes state, and every getter
' recomputes from the lookup on each read.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports System.Drawing
Imports Tortenix.Xperios.Core

Imports Tortenix.Xperios.ViewModels.CoreViewModelBase
Imports Tortenix.Xperios.ViewModels.ActivityBookingViewModel

Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.PortableExecutable

Partial Public Class ActivityPlanViewModel


#Region " LK Service Type Data "

    'ServiceType : LK to tblServiceType
    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            ' Starts empty so that when the override hook reports no label, the language lookup
            ' below always replaces it.
            Dim labelValue As String = ""
            ' The user hook takes precedence. When it returns True, whatever it left in labelValue
            ' is returned as the label and the language lookup is skipped.
            If Me.UserGetLabelDsc("ServiceType_AssignmentInfo", labelValue) = False Then
                ' The first argument is the lookup key and the second is the English text used as
                ' its default. The two are independent, so editing one does not change the other.
                labelValue = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages. An explicit Hide or Show from the user hook wins
    ''' outright, and only Notspecified falls through to the default rules on ViewMode and the
    ''' field's own value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            ' Starts False, which is also the result for any check value other than the three
            ' handled below.
            Dim visible As Boolean

            ' The key is this property's name without the _Visible suffix, the same key the label
            ' hook above uses for this field.
            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                ' Only this case consults ViewMode. Hide and Show never look at the view mode or
                ' the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        ' When this branch is taken, the field's content decides visibility. View
                        ' modes that reach Case Else below show the field whatever it contains.
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_AssignmentInfo = "") Then
                                ' Visual Basic string comparison treats Nothing as equal to "", so
                                ' a null value is hidden here just like an empty one.
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                ' A check value outside Hide, Show and Notspecified hides the field rather than
                ' falling back to the default rules.
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' The null-conditional ?. returns Nothing instead of throwing when ServiceType_ServiceTypeLK
    ''' is Nothing. The VSEditor attribute records the table, the column and a 4000-character limit
    ''' for this value.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)> Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            ' In design mode the lookup is never touched. The placeholder marks where the value
            ' will appear in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.ApplicationText
        End Get
    End Property

    ''' <summary>
    ''' Same two-step lookup as the other labels, keyed "ServiceType_ApplicationText" for the
    ''' override and "ApplicationText" for the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ApplicationText", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared visibility pattern, with the empty-text test applied to
    ''' ServiceType_ApplicationText.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Dim visible As Boolean

            ' The override key matches the label key above, so one configuration entry can control
            ' both the caption and the visibility of this field.
            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_ApplicationText = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                ' An unrecognised check value hides the field.
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same read pattern as ApplicationText, with the same 4000-character editor limit. Returns
    ''' Nothing when there is no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)> Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            ' The placeholder lets the designer show a non-empty value, which also makes the
            ' visibility test below treat the field as filled.
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.AcceptedText
        End Get
    End Property

    ''' <summary>
    ''' Override key "ServiceType_AcceptedText", language key "AcceptedText", default text "Accepted
    ''' Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_AcceptedText", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility pattern, with the empty-text test applied to ServiceType_AcceptedText.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_AcceptedText = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                ' Any other check value hides the field.
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Long free text read straight from the lookup. Nothing is trimmed or converted, so
    ''' whitespace-only text counts as non-empty in the visibility check.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)> Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            End If
            Return ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get
    End Property

    ''' <summary>
    ''' Label for OfferAcceptanceInfo, with the usual override-then-language order.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility pattern for OfferAcceptanceInfo.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_OfferAcceptanceInfo = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Another 4000-character text column passed through unchanged from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)> Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property

    ''' <summary>
    ''' Label for WithdrawalEmailText. The default text spaces out the words of the key.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility pattern, with the empty-text test on WithdrawalEmailText.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_WithdrawalEmailText = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the lookup. The nullable result of ?. is converted to the declared
    ''' Boolean on return.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")> Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a Boolean property yields False, so in design mode the
                ' flag always appears unset.
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.DirectPurchase
        End Get
    End Property

    ''' <summary>
    ''' Label for DirectPurchase, with the override hook first and then the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_DirectPurchase", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty test. Both view-mode branches set True, so with no user
    ''' override the field is shown whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_DirectPurchase")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        ' Sets the same result as Case Else. The branch only keeps the layout of
                        ' the shared pattern.
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                ' Only an explicit Hide, or an unrecognised check value here, can hide a Boolean
                ' field.
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, following the same design-mode and conversion rules as
    ''' DirectPurchase.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")> Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property

    ''' <summary>
    ''' Label for UseOfferProcess.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_UseOfferProcess", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless the user hook says Hide or returns an unrecognised value. Both view-mode
    ''' branches set True.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_UseOfferProcess")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup. In design mode it reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")> Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property

    ''' <summary>
    ''' Label for ProgressSchedules.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressSchedules", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressSchedules")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup. Its key differs from its English default label text, shown in
    ''' the label property below.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")> Public ReadOnly Property ServiceType_ProgressActivities() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.ProgressActivities
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivities", labelValue) = False Then
                ' The language key is "ProgressActivities" but the fallback text is "Progress
                ' Pupils". The caption is taken from this text, not from the key.
                labelValue = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressActivities")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")> Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", labelValue) = False Then
                ' As with ProgressActivities, the key says Activities while the default English
                ' caption says Pupils.
                labelValue = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Integer column. In design mode it returns 1, so the zero test in the visibility property
    ''' sees a non-zero value and shows the field.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")> Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", labelValue) = False Then
                ' Label key "ProgressActivitiesReminderPeriod", with "Progress Pupils Reminder
                ' Period" as the default caption.
                labelValue = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this numeric field uses a zero test on its value in the default
    ''' branch.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_ProgressActivitiesReminderPeriod = 0) Then
                                visible = False
                            Else
                                visible = True
                            End If
                        ' View modes that reach Case Else show the field even when the period is
                        ' 0.
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Byte column. The design-mode value of 1 keeps the designer from showing zero.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")> Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
        End Get
    End Property

    ''' <summary>
    ''' Label for ProgressActivitiesTimeLimit, with the Pupils wording in the default caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' No zero test here, unlike the reminder period: a time limit of 0 is still shown by default.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Byte holding bit flags rather than a single choice, decoded by
    ''' ServiceType_StartDateOption_Formatted below. The design-mode value of 1 sets only the first
    ''' flag.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")> Public ReadOnly Property ServiceType_StartDateOption() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property

    ''' <summary>
    ''' Builds readable text from the flag bits, joining each set option with " And " in a fixed
    ''' order (1, then 2, then 4).
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted() As String
        Get
            ' The flag values are powers of two, so any combination fits in the Byte and each bit
            ' is tested independently.
            Const ENUM_STARTASAP As Byte = 1
            Const ENUM_STARTHALFTERM As Byte = 2
            Const ENUM_STARTNEXTTERM As Byte = 4
            Const cAnd = " And "
            Dim startDateOptionValue As String = ""
            ' A True result from the hook returns its text as is, and none of the bits below are
            ' decoded.
            If Me.UserGetFormattedValue("ServiceType_StartDateOption", startDateOptionValue) = False Then
                ' Byte And Byte yields the masked value, and a non-zero result converts to True. A
                ' Byte of 0 therefore produces no text at all.
                If (Me.ServiceType_StartDateOption And ENUM_STARTASAP) Then
                    ' The separator goes in only when earlier text exists, so a single flag never
                    ' gets a leading " And ".
                    If startDateOptionValue <> "" Then
                        startDateOptionValue = startDateOptionValue & cAnd
                    End If
                    startDateOptionValue = startDateOptionValue & "Start ASAP"
                End If
                If (Me.ServiceType_StartDateOption And ENUM_STARTHALFTERM) Then
                    If startDateOptionValue <> "" Then
                        startDateOptionValue = startDateOptionValue & cAnd
                    End If
                    ' The captions are fixed English strings, not run through XperiosLanguage like
                    ' the labels.
                    startDateOptionValue = startDateOptionValue & "Start of Term or Half Term"
                End If
                If (Me.ServiceType_StartDateOption And ENUM_STARTNEXTTERM) Then
                    If startDateOptionValue <> "" Then
                        startDateOptionValue = startDateOptionValue & cAnd
                    End If
                    ' Bits other than 1, 2 and 4 are never tested. A value of 8 on its own formats
                    ' as an empty string.
                    startDateOptionValue = startDateOptionValue & "Start Next Term"
                End If
            End If
            ' Example: 5 (bits 1 and 4) gives "Start ASAP And Start Next Term". 7 gives all three
            ' captions joined by " And ".
            Return startDateOptionValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOption", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the Boolean fields. The flag value is not checked for zero.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_StartDateOption")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one option of the start-date flags. The view-mode switch has only Case Else,
    ''' so with no override it is always True and ViewMode has no effect.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible() As Boolean
        Get
            Dim visible As Boolean

            ' The key extends the field key with the option name, so each option can be hidden
            ' separately from the field as a whole.
            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same always-visible default as the ASAP option, under the
    ''' "ServiceType_StartDateOption_StartNextHalfTerm" key.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same always-visible default, under the "ServiceType_StartDateOption_StartNextTerm" key.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Byte column. In design mode it returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")> Public ReadOnly Property ServiceType_StartDateOverrun() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property

    ''' <summary>
    ''' Label for StartDateOverrun.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOverrun", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' No zero test: the field is shown by default whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_StartDateOverrun")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Single-character code, limited to one character by the editor attribute. The design-mode
    ''' value "T" makes the formatted property below show "Termly" in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)> Public ReadOnly Property ServiceType_InvoiceFrequency() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "T"
            End If
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter code to a caption unless UserGetFormattedValue supplies the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted() As String
        Get
            Dim invoiceFrequencyValue As String = ""
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrequency", invoiceFrequencyValue) = False Then
                ' Without this guard, Nothing would still fail to match "T" or "Y" and land in
                ' Case Else, so the result is "" either way.
                If Me.ServiceType_InvoiceFrequency Is Nothing Then
                    invoiceFrequencyValue = ""
                Else
                    Select Case Me.ServiceType_InvoiceFrequency
                        ' Example: "T" gives "Termly" and "Y" gives "Yearly".
                        Case "T"
                            invoiceFrequencyValue = "Termly"
                        Case "Y"
                            invoiceFrequencyValue = "Yearly"
                        ' Any other code, such as "M", formats as an empty string rather than
                        ' showing the raw code.
                        Case Else
                            invoiceFrequencyValue = ""
                    End Select
                End If
            End If
            Return invoiceFrequencyValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrequency", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility pattern, with the empty-text test applied to the raw one-letter code, not
    ''' to the formatted caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic
                            If (Me.ServiceType_InvoiceFrequency = "") Then
                                visible = False
                            Else
                                visible = True
                            End If
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Termly option. With only Case Else in the view-mode switch, it is shown
    ''' unless the hook says Hide or returns an unrecognised value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Same always-visible default for the Yearly option, under its own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")> Public ReadOnly Property ServiceType_AutoSchedule() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property

    ''' <summary>
    ''' Label for AutoSchedule.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_AutoSchedule", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_AutoSchedule")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")> Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", labelValue) = False Then
                ' The default caption is built from the key's words with "Pupils" in place of
                ' "Activities".
                labelValue = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")> Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property

    ''' <summary>
    ''' Label for IncludeTimeInOfferEmails.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return labelValue
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown default as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible() As Boolean
        Get
            Dim visible As Boolean

            Dim colcheckvis = Me.UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
            Select Case colcheckvis

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' run default logic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateXperios OrElse
                            TortenixCoreEnums.ViewModeEnum.ModifyXperios
                            ' visible logic

                            visible = True

                        Case Else
                            visible = True ' always visible on other view modes (delete, view etc)
                    End Select
                Case Else
                    visible = False

            End Select

            Return visible
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the lookup, False in design mode. It reads the linked service type on
    ''' every get.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")> Public ReadOnly Property ServiceType_AllowOrganisations() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property

    ''' <summary>
    ''' Label for AllowOrganisations, with the override hook first and then the language string
    ''' keyed "AllowOrganisations".
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label() As String
        Get
            Dim labelValue As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowOrganisations", labelValue) = False Then
                labelValue = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return labelValue
        End Get
    End Property


#End Region

End Class
