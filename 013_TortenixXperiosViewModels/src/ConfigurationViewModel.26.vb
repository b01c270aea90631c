' Exposes on the configuration view model read-only copies of the settings held by the
' service-type lookup record returned by PupilConsent1ServiceType_ServiceTypeLK, so a form can
' show them beside the configuration's own fields. Most settings come as a trio: a value property
' that reads the lookup record, a _Label property that prefers a user-supplied caption and
' otherwise uses a language string, and a _Visible property that asks user code first and then
' applies a view-mode rule. StartDateOption also has a _Formatted property that turns its bit
' flags into text, plus three visibility switches for its individual options. Nothing here writes
' back. Each getter reads the lookup property again instead of keeping a copy, so shown values
' follow whatever record that property currently returns.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ConfigurationViewModel

#Region " [LK_ServiceType] Data Area "

    ''' <summary>
    ''' The attribute ties this read-only value to the SendTransferEmail column of tblServiceType.
    ''' The getter takes the flag from the lookup record instead of storing its own, so the value
    ''' can only be changed by changing that record or the lookup reference.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendTransferEmail As Boolean
        Get

            ' In the designer there is no live lookup to read, so a fixed placeholder is returned
            ' before PupilConsent1ServiceType_ServiceTypeLK is touched. The placeholder type
            ' matches the property type (False here, sample text for strings, 1 for numbers).
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            ' The lookup property is read once into a local, so the null check and the field read
            ' below both act on the same record.
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' When no service type is linked, VB turns Return Nothing in a Boolean getter into
            ' False, so a missing record and a record whose flag is off look the same to callers.
            If vRec Is Nothing Then
                Return Nothing
            End If
            ' The flag is passed through unchanged. Any change to it has to be made on the
            ' LKServiceTypeViewModel record.
            Return vRec.SendTransferEmail

        End Get

    End Property

    ''' <summary>
    ''' Caption for the SendTransferEmail field. A per-user or per-site override is tried first, and
    ''' the language table is used only when that override reports that it has no label.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendTransferEmail_Label As String
        Get
            ' tmp starts empty. If UserGetLabelDsc returns True, tmp is returned exactly as that
            ' call leaves it, so any overriding caption has to come back through that argument.
            Dim tmp As String = ""
            ' The key passed here is the view-model property name, not the column name. An
            ' override must be registered under "PupilConsent1ServiceType_SendTransferEmail" to
            ' take effect.
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_SendTransferEmail", tmp) = False Then
                ' The first argument is the language key and the second is the English text used
                ' when that key has no translation. Changing the default text does not change
                ' translations already stored under the key.
                tmp = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the SendTransferEmail field is shown. A decision from user code wins; only
    ''' when that code says nothing does the view mode decide.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendTransferEmail_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called with the same property-name key as the label
            ' override, so one name controls both the caption and the visibility of this field.
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_SendTransferEmail")
                ' An explicit Hide from user code hides the field in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' An explicit Show forces the field visible, even in cases where the view-mode
                ' rules below would hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only result that falls through to the view-mode rules.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Boolean field every mode returns True. False is a meaningful setting,
                    ' so it is never treated as an empty value to hide.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any other result of UserCodeCheckVisibility hides the field, so a new enum
                ' member added later defaults to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors SendTransferEmail for the SendNextLessonEmail column. The same design-mode
    ''' placeholder, null-to-False fallback and pass-through apply.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendNextLessonEmail As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' A missing lookup record reads as False here too, so a form cannot tell "not linked"
            ' from "switched off".
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.SendNextLessonEmail

        End Get

    End Property

    ''' <summary>
    ''' The override key is the property name; the language key and default text come from the
    ''' column name.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_SendNextLessonEmail", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Same visibility order as SendTransferEmail: an explicit user-code result first, then all
    ''' view modes show the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the other email flags for the SendWithdrawalAndTransferToTeacherEmail column of the
    ''' lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' No lookup record gives False, as for the other Boolean flags.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.SendWithdrawalAndTransferToTeacherEmail

        End Get

    End Property

    ''' <summary>
    ''' The default English caption is the column name split into words; translations are looked up
    ''' under the unsplit column name.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_SendWithdrawalAndTransferToTeacherEmail", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' As a Boolean field, this one is never hidden for being "empty". Only an explicit user-code
    ''' Hide, or an unknown result, removes it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the other email flags for the SendResourceAssignedEmail column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property PupilConsent1ServiceType_SendResourceAssignedEmail As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record gives False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.SendResourceAssignedEmail

        End Get

    End Property

    ''' <summary>
    ''' Caption lookup for SendResourceAssignedEmail, with the override tried before the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_SendResourceAssignedEmail", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this value is a Nullable(Of Guid), so "no value" can be told
    ''' apart from any real identifier.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property PupilConsent1ServiceType_ResourceServiceType As Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' In the designer a fixed placeholder Guid is parsed from a literal, so the
                ' property holds a value there and the detail-view check below shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Here Return Nothing produces a Nullable with no value, not a default Guid. A missing
            ' lookup record and a record with no resource type therefore both read as HasValue =
            ' False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            ' The record's own ResourceServiceType is passed through, whether or not it has a
            ' value.
            Return vRec.ResourceServiceType

        End Get

    End Property

    ''' <summary>
    ''' Caption for the resource service type, with the override tried before the language string.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ResourceServiceType_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ResourceServiceType", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this one hides itself in the detail view when it has nothing to
    ''' show.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' In DetailView the getter above is called again. A missing lookup
                            ' record or an unset resource type gives HasValue = False, so the
                            ' field is hidden instead of showing a blank. EditView and other modes
                            ' still show it so a value can be seen or entered.
                            If PupilConsent1ServiceType_ResourceServiceType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 on the attribute gives the length limit for this text column. The same limit
    ''' appears on each of the text fields below.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_AssignmentInfo As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' Design-time placeholder text names the column in parentheses, so each text field
                ' can be told apart in the designer.
                Return "(AssignmentInfo Value)"
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' For a String, Return Nothing gives a null reference, not an empty string. Callers
            ' that concatenate or measure the text have to allow for that.
            If vRec Is Nothing Then
                Return Nothing
            End If
            ' The text is returned as stored on the lookup record, with no trimming or length
            ' check applied here.
            Return vRec.AssignmentInfo

        End Get

    End Property

    ''' <summary>
    ''' Caption for AssignmentInfo; the override keyed by the property name comes first.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AssignmentInfo_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_AssignmentInfo", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Text fields follow the ResourceServiceType pattern: in the detail view they are hidden when
    ''' empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' VB's string = operator treats Nothing as equal to "", so this one
                            ' test hides the field both when the text is blank and when no lookup
                            ' record is linked. Whitespace-only text is not equal to "" and still
                            ' shows.
                            If PupilConsent1ServiceType_AssignmentInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' EditView always shows the field so blank text can be filled in.
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read-through pattern as AssignmentInfo, for the ApplicationText column, with the 4000
    ''' limit on the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_ApplicationText As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationText Value)"
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' No lookup record gives a null string here.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ApplicationText

        End Get

    End Property

    ''' <summary>
    ''' Caption for ApplicationText, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ApplicationText_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ApplicationText", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' A null or empty ApplicationText hides the field in the detail view
                            ' only; a space still counts as content.
                            If PupilConsent1ServiceType_ApplicationText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of the AcceptedText column, limited to 4000 characters by its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_AcceptedText As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(AcceptedText Value)"
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' A missing lookup record yields a null string, which the detail-view check below
            ' treats as empty.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.AcceptedText

        End Get

    End Property

    ''' <summary>
    ''' Caption for AcceptedText; the language key is the column name without spaces.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_AcceptedText_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_AcceptedText", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' Hidden in DetailView when AcceptedText is null or "". Every other
                            ' mode shows it.
                            If PupilConsent1ServiceType_AcceptedText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of OfferAcceptanceInfo, another 4000-character text column on the lookup
    ''' record.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_OfferAcceptanceInfo As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(OfferAcceptanceInfo Value)"
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' No linked record gives a null string.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.OfferAcceptanceInfo

        End Get

    End Property

    ''' <summary>
    ''' Caption for OfferAcceptanceInfo, with the override tried first.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_OfferAcceptanceInfo", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' Empty or null offer text hides the field in the detail view. This
                            ' check calls the getter above again, which reads the lookup record
                            ' again.
                            If PupilConsent1ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-through of the WithdrawalEmailText column, limited to 4000 characters by its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalEmailText As String
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return "(WithdrawalEmailText Value)"
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' No linked record gives a null string.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.WithdrawalEmailText

        End Get

    End Property

    ''' <summary>
    ''' Caption for WithdrawalEmailText, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_WithdrawalEmailText", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilConsent1ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' Hidden in DetailView when the withdrawal text is null or "". Edit
                            ' and other modes always show it.
                            If PupilConsent1ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of DirectPurchase. The placeholder, fallback and visibility follow the
    ''' email flags above.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property PupilConsent1ServiceType_DirectPurchase As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record reads as False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.DirectPurchase

        End Get

    End Property

    ''' <summary>
    ''' Caption for DirectPurchase, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DirectPurchase_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_DirectPurchase", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code returns Hide or a value the Select does not list.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of UseOfferProcess from the lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property PupilConsent1ServiceType_UseOfferProcess As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record reads as False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.UseOfferProcess

        End Get

    End Property

    ''' <summary>
    ''' Caption for UseOfferProcess, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_UseOfferProcess_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_UseOfferProcess", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Same visibility order as the other Boolean flags: an explicit user-code result first, then
    ''' every view mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressSchedules.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressSchedules As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record reads as False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ProgressSchedules

        End Get

    End Property

    ''' <summary>
    ''' Caption for ProgressSchedules, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressSchedules_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ProgressSchedules", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressActivities.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivities As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record reads as False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ProgressActivities

        End Get

    End Property

    ''' <summary>
    ''' Caption for ProgressActivities, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivities_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivities", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean read-through of ProgressActivitiesAutomatically. It is read independently of
    ''' ProgressActivities; no rule here links the two flags.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesAutomatically As Boolean
        Get

            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' Missing lookup record reads as False.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ProgressActivitiesAutomatically

        End Get

    End Property

    ''' <summary>
    ''' Caption for ProgressActivitiesAutomatically, with the override tried before the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivitiesAutomatically", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code hides it; the ProgressActivities flag is not
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer read-through of ProgressActivitiesReminderPeriod. The getter passes the number
    ''' through and applies no range check.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder is 1, not 0, so the detail-view rule below leaves
                ' the field visible in the designer.
                Return 1
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' For an Integer, Return Nothing gives 0, so a missing lookup record looks exactly
            ' like a stored period of 0.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ProgressActivitiesReminderPeriod

        End Get

    End Property

    ''' <summary>
    ''' Caption for the reminder period, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivitiesReminderPeriod", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields can hide on zero. This one does in DetailView; the Byte fields below do not.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            ' Zero counts as "no period" in the detail view. For example, a record
                            ' storing 0, or no linked record (which reads as 0), hides the field;
                            ' 7 shows it. Negative numbers are non-zero and still show.
                            If PupilConsent1ServiceType_ProgressActivitiesReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte read-through of ProgressActivitiesTimeLimit, so stored values are limited to 0 to 255
    ''' by the type.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesTimeLimit As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The design placeholder of 1 matches the other numeric fields.
                Return 1
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' A missing lookup record reads as 0 for this Byte.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.ProgressActivitiesTimeLimit

        End Get

    End Property

    ''' <summary>
    ''' Caption for the time limit, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_ProgressActivitiesTimeLimit", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Unlike the reminder period, a time limit of 0 is not hidden in DetailView; every mode shows
    ''' it unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' StartDateOption is a Byte holding bit flags; the _Formatted property below reads bits 1, 2
    ''' and 4 from it.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption As Byte
        Get

            If Bootstrapper.IsDesignMode = True Then
                ' The design placeholder 1 sets only the lowest flag, so the designer shows "Start
                ' ASAP" as the formatted text.
                Return 1
            End If
            Dim vRec As LKServiceTypeViewModel
            vRec = Me.PupilConsent1ServiceType_ServiceTypeLK
            ' A missing lookup record reads as 0, meaning no flags set, which formats as empty
            ' text.
            If vRec Is Nothing Then
                Return Nothing
            End If
            Return vRec.StartDateOption

        End Get

    End Property

    ''' <summary>
    ''' Turns the flag byte into readable text. Each set flag contributes one phrase, in fixed bit
    ''' order, joined with " And ".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_Formatted As String
        Get
            Dim tmp As String = ""
            ' An override from UserGetFormattedValue replaces the whole built-in text; when it
            ' returns True, tmp is returned as that call left it.
            If Me.UserGetFormattedValue("PupilConsent1ServiceType_StartDateOption", tmp) = False Then

                ' And gives a non-zero number when bit 1 is set, and VB treats any non-zero number
                ' as True in an If, so no explicit comparison is needed.
                If PupilConsent1ServiceType_StartDateOption And 1 Then
                    ' The separator is added only once tmp already holds a phrase, so the first
                    ' phrase never starts with " And ".
                    If tmp <> "" Then
                        tmp += " And "
                    End If
                    tmp += "Start ASAP"
                End If
                ' Bit 2 appends its phrase after the bit 1 phrase if both are set; e.g. a value of
                ' 3 gives "Start ASAP And Start of Term or Half Term".
                If PupilConsent1ServiceType_StartDateOption And 2 Then
                    If tmp <> "" Then
                        tmp += " And "
                    End If
                    tmp += "Start of Term or Half Term"
                End If
                ' Bit 4 is checked last, so a value of 5 gives "Start ASAP And Start Next Term"
                ' and 7 gives all three phrases. Bits above 4 (8, 16 and so on) add nothing.
                If PupilConsent1ServiceType_StartDateOption And 4 Then
                    If tmp <> "" Then
                        tmp += " And "
                    End If
                    tmp += "Start Next Term"
                End If
            End If
            ' With no override and a value of 0, or only higher bits set, the result is "".
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Caption for StartDateOption, with the override tried before the language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_Label As String
        Get
            Dim tmp As String = ""
            If Me.UserGetLabelDsc("PupilConsent1ServiceType_StartDateOption", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the StartDateOption field as a whole. Each view mode shows it, including when
    ''' no flag is set.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.DetailView
                            Return True
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option switch for the Start ASAP choice. Its key adds the option name to the field key,
    ''' so user code can hide this one choice without hiding the whole field.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' There is no view-mode rule for individual options; Notspecified always shows
                    ' the option.
                    Return True

                ' An unlisted user-code result hides the option, as for the field-level switches.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option switch keyed with the StartNextHalfTerm suffix. The formatted text above uses a
    ''' different wording for its bit, so the key and the displayed phrase do not share a name.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Without a user-code decision the option is shown in every view mode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option switch for the Start Next Term choice, independent of the other two options and
    ''' of the field-level visibility above.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent1ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Notspecified shows the option regardless of ViewMode; only an explicit Hide
                    ' or an unlisted result removes it.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region ' [LK_ServiceType] Data Area


End Class
