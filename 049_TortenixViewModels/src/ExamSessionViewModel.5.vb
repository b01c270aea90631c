' Supplies the exam session record card with read-only fields taken from the related service type,
' and gives each one a value, a label text and a visibility flag. Every value getter reads
' ServiceType_ServiceTypeLK through ?. with a fallback, and a Bootstrapper.IsDesignMode branch
' returns a sample instead. Label getters call UserGetLabelDsc first and call
' EnsembleViewModel.GetTextString only when that returns False. Visibility getters call
' UserCodeCheckVisibility with the same prefixed key, and under VisibleWhenValueSet on a record
' card they read the value getter again. Nothing is stored in this class, so each read reflects
' ServiceType_ServiceTypeLK at that moment. BookingType also has a _Formatted text that turns its
' number into a name unless UserGetFormattedValue supplies one.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.CodeDom.Compiler
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports Tortenix.DataProxy

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)

#Region "Properties for ServiceType"

    ''' <summary>
    ''' Each setting below follows one pattern. A read-only value is read from
    ''' ServiceType_ServiceTypeLK, with a design-mode sample. A _Label property lets a user override
    ''' replace the default text. A _Visible property is driven by UserCodeCheckVisibility. Nothing
    ''' in this region writes back to the service type.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            ' In design mode a fixed Guid is returned, so HasValue is True there and
            ' VisibleWhenValueSet shows the field. At run time ?. yields Nothing when
            ' ServiceType_ServiceTypeLK is Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted)
        End Get
    End Property
    ''' <summary>
    ''' Keeps no field of its own, so every read calls UserGetLabelDsc again, and calls
    ''' GetTextString too when the override lookup returns False.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            ' Declared before the lookup because it is handed to UserGetLabelDsc, and that call's
            ' Boolean result decides whether the fallback below overwrites it.
            Dim Result As String = ""
            ' The override is looked up with the "ServiceType_" prefixed key. When it returns
            ' True, Result is returned as it stands after the call.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", Result) Then
                ' The text fallback uses the bare column name as its key, with an English default.
                ' The keys are plain strings, so renaming the property does not change them.
                Result = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            ' Holds either the override text or the GetTextString result. No further fallback
            ' follows, so whatever GetTextString gives back is shown unchanged.
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Example: under VisibleWhenValueSet, a record card whose service type has no
    ''' accepted-application template returns False. The same record shown in any other view mode
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            ' Any value not listed below leaves the Select and reaches the final Return False, so
            ' an unrecognised visibility setting hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                ' The selector is evaluated once. Only the VisibleWhenValueSet branch reads the
                ' value property, so Hidden and Visible never touch ServiceType_ServiceTypeLK.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                ' Visible shows the field even when the template Guid is Nothing or the service
                ' type is missing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    ' Only the record card view mode tests the value. Every other view mode shows
                    ' the field even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Nothing here comes either from an unset template or from a missing
                        ' service type, and both hide the field.
                        If Not ServiceType_EmailTemplateApplicationAccepted.HasValue Then Return False
                        ' Only presence is tested here. The Guid's own value is not compared with
                        ' anything.
                        Return True
                    Else
                        ' Covers every view mode other than RecordCardViewMode, whatever the
                        ' template value is.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The name EmailTemplateApplicationForApprovalSucesss appears verbatim in the attribute, in
    ''' both lookup keys and in the model member. All of them must change together or the lookups
    ''' stop matching.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            ' Same design-mode and missing-service-type behaviour as
            ' ServiceType_EmailTemplateApplicationAccepted.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same override-then-text lookup as the accepted-template label. Because the English
    ''' default copies the column spelling, the fallback text reads "Sucesss" unless an override or
    ''' a text entry replaces it.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", Result) Then
                ' The bare key is spelled exactly like the column, so a text entry has to use that
                ' same spelling to be found.
                Result = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Uses the same decision table as the accepted-template visibility. Hidden gives False,
    ''' Visible gives True, VisibleWhenValueSet gives False only on a record card with no Guid, and
    ''' any other setting gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Reading the value property here repeats the design-mode test and the
                        ' ServiceType_ServiceTypeLK lookup on every visibility check.
                        If Not ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs this property with the "EmailTemplateApplicationRejected" column of
    ''' "tblServiceType". The property names and both lookup keys repeat that column name.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            ' ?. stops at a missing service type without raising an exception, and Nothing flows
            ' into the Guid? result.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected)
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim Result As String = ""
            ' The override key and the text key differ only by the "ServiceType_" prefix. An
            ' override filed under the bare name is therefore not the one asked for here.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", Result) Then
                Result = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Hidden, Visible and VisibleWhenValueSet rules as the other template fields
    ''' in this region.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Example: a service type that is present but has
                        ' EmailTemplateApplicationRejected unset gives Nothing, so HasValue is
                        ' False and the field is hidden on the record card.
                        If Not ServiceType_EmailTemplateApplicationRejected.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Paired through the attribute with the "EmailTemplateWaitingList" column of "tblServiceType".
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            ' Each read goes back to ServiceType_ServiceTypeLK. If the looked-up service type
            ' changes, the next read returns the new template Guid.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateWaitingList)
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim Result As String = ""
            ' If the override lookup returns False, whatever it may have left in Result is
            ' discarded, because the next line overwrites it.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", Result) Then
                Result = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The value is read only under VisibleWhenValueSet on a record card, and then it hides the
    ''' field when the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Example: no service type gives Nothing, so the field is hidden. A
                        ' service type with a waiting-list template set returns True on the next
                        ' line.
                        If Not ServiceType_EmailTemplateWaitingList.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            ' Read from its own member of the service type, separate from
            ' EmailTemplateWaitingList, so the two Guids can differ or be set independently.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation)
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim Result As String = ""
            ' Example: with no override, the label is whatever GetTextString returns for
            ' "EmailTemplateWaitingListInvitation", with "Email Template Waiting List Invitation"
            ' as its default.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", Result) Then
                Result = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            ' The visibility key is the same string as this field's label override key.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Hides the invitation field on a record card when its Guid is absent,
                        ' whether or not the waiting-list template is set.
                        If Not ServiceType_EmailTemplateWaitingListInvitation.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            ' Uses the same ?. and design-mode pattern as the other template Guids, so a missing
            ' service type yields Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer)
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim Result As String = ""
            ' The lookup uses the prefixed key, and the fallback on the next line uses the bare
            ' column name.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", Result) Then
                Result = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Returns False only for Hidden, for an unrecognised setting, or for a record card with no
    ''' study-offer Guid.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Design mode always reaches True here, because the value getter returns a
                        ' fixed Guid there.
                        If Not ServiceType_EmailTemplateStudyOffer.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            ' The same fallback pattern as StudyOffer, read from the StudyAccepted member of the
            ' service type.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted)
        End Get
    End Property
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", Result) Then
                ' The English default is used only when neither an override nor a text entry is
                ' found for "EmailTemplateStudyAccepted".
                Result = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Example: ViewMode other than RecordCardViewMode together with VisibleWhenValueSet returns
    ''' True even when the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' This check runs only when the setting is VisibleWhenValueSet and the
                        ' view mode is RecordCardViewMode.
                        If Not ServiceType_EmailTemplateStudyAccepted.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Being a Byte, the day count is limited to 0 through 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' The Byte falls back to 0 when the service type is missing, so that case cannot be
            ' told apart from a stored 0. Design mode returns 1.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen, CByte(0)))
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the override when one exists, and otherwise from GetTextString for
    ''' "DaysEvaluationOffersOpen".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", Result) Then
                Result = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Only Hidden or an unrecognised setting hides this field. The day count itself never affects
    ''' the result.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    ' Both branches return True, so VisibleWhenValueSet acts like Visible for this
                    ' Byte. A 0 that came from a missing service type is still shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Uses the same Byte range of 0 to 255. The outer If with CByte(0) makes the result a plain
    ''' Byte rather than Byte?.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            ' Same fallbacks as ServiceType_DaysEvaluationOffersOpen: 0 when the service type is
            ' missing, 1 in design mode.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen, CByte(0)))
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", Result) Then
                ' The fallback text key drops the "ServiceType_" prefix, as every label in this
                ' region does.
                Result = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Like the other day count, this returns True for both Visible and VisibleWhenValueSet in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' As with ServiceType_DaysEvaluationOffersOpen, both branches return True,
                        ' so a 0 is never hidden.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The getter returns the stored text unchanged, with no trimming or length check of its own.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Returns Nothing at run time when the service type is missing. Design mode returns a
            ' placeholder text. The attribute caps the text at 200 characters.
            Return If(Bootstrapper.IsDesignMode, "(InviteOpenPeriodText Value)", ServiceType_ServiceTypeLK?.InviteOpenPeriodText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim Result As String = ""
            ' The override is looked up first, and the text entry "InviteOpenPeriodText" is used
            ' only when that returns False.
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", Result) Then
                Result = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Unlike the numeric and flag fields, this text field can be hidden under VisibleWhenValueSet,
    ''' but only on a record card.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' VB's = operator treats Nothing as equal to "", so this hides the field
                        ' both when the text is empty and when there is no service type and the
                        ' property returns Nothing.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False
                        ' Example: a single-space text is not equal to "", so it reaches this line
                        ' and the field is shown.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs the property with the "Manager" column of "tblServiceType".
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' The manager is held as a Guid? like the email templates, so the same HasValue rule
            ' applies to its visibility.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.Manager)
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_Manager", Result) Then
                ' The column name and its English default are the same word, so both arguments
                ' read "Manager".
                Result = EnsembleViewModel.GetTextString("Manager", "Manager")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Follows the Guid rule: under VisibleWhenValueSet on a record card, a Nothing manager hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' A missing service type and an unset manager both give Nothing here and
                        ' cannot be told apart.
                        If Not ServiceType_Manager.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            ' Same Guid? handling as ServiceType_Manager. Nothing from a missing service type
            ' hides the field in record card mode.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ServiceType_ServiceTypeLK?.AssistantManager)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same override-then-text lookup as ServiceType_Manager_Label, but with its own keys.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_AssistantManager", Result) Then
                Result = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Evaluated separately from ServiceType_Manager_Visible, so the assistant can be hidden while
    ''' the manager is shown, or the other way round.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Example: manager set but assistant unset on a record card under
                        ' VisibleWhenValueSet makes this return False while the manager field
                        ' returns True.
                        If Not ServiceType_AssistantManager.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs this property with the "BookingType" column of "tblServiceType".
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' An Integer cannot be Nothing, so a missing service type falls back to 0 and reads
            ' the same as a stored 0. Design mode also returns 0.
            Return If(Bootstrapper.IsDesignMode, 0, If(ServiceType_ServiceTypeLK?.BookingType, 0))
        End Get
    End Property
    ''' <summary>
    ''' Gives the display a name for the number while ServiceType_BookingType keeps the raw Integer.
    ''' The override key is the value's own key, with no suffix.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' Declared before the call because it is handed to UserGetFormattedValue, whose
            ' Boolean result decides whether the mapping below runs.
            Dim Result As String = ""
            ' A formatted value supplied through UserGetFormattedValue wins. The mapping below
            ' runs only when that call returns False.
            If Not UserGetFormattedValue("ServiceType_BookingType", Result) Then
                ' Example: 1 gives "Groups", 2 gives "List", 7 gives "". These texts are fixed
                ' strings and are not passed through GetTextString, unlike the labels.
                Select Case ServiceType_BookingType
                    ' 0 is also what a missing service type and design mode produce, so both of
                    ' those show "Individual" here.
                    Case 0
                        Result = "Individual"
                    Case 1
                        Result = "Groups"
                    Case 2
                        Result = "List"
                    ' Any value outside 0 to 2 shows as a blank text rather than raising an error.
                    Case Else
                        Result = ""
                End Select
            End If
            ' Returned as is. It is either the override text, one of the three names, or "" for an
            ' unmapped number.
            Return Result
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim Result As String = ""
            ' The booking type label has its own override key, separate from the
            ' "ServiceType_BookingType" key used for the formatted value.
            If Not UserGetLabelDsc("ServiceType_BookingType", Result) Then
                ' As with the other labels, the text key is the bare column name and the English
                ' default spaces out its words.
                Result = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            ' This visibility key is the same string as the label and formatted-value keys for
            ' booking type.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        ' Zero counts as unset here, yet 0 is also the value formatted as
                        ' "Individual". A service type whose booking type is 0 is therefore hidden
                        ' in record card mode exactly as a missing service type is.
                        If ServiceType_BookingType = 0 Then Return False
                        ' Reached only for a non-zero booking type, which covers 1, 2 and any
                        ' unmapped number such as 7 that formats as "".
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute pairs this property with the "RequestMedicalNotes" column of "tblServiceType".
    ''' </summary>
    <VSEditor("tblServiceType", "RequestMedicalNotes")>
    Public ReadOnly Property ServiceType_RequestMedicalNotes As Boolean
        Get
            ' Falls back to False both in design mode and when the service type is missing, so an
            ' unset flag reads the same as "not requested".
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestMedicalNotes, False))
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the override for "ServiceType_RequestMedicalNotes", or else from
    ''' GetTextString for "RequestMedicalNotes".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestMedicalNotes", Result) Then
                Result = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' For this flag only a Hidden or unrecognised setting returns False. The flag's own value
    ''' never affects the result.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    ' A Boolean always has a value, so VisibleWhenValueSet shows this flag in
                    ' every view mode. This includes a False that came from a missing service
                    ' type. The same holds for the other Request flags below.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestSpecialAccess")>
    Public ReadOnly Property ServiceType_RequestSpecialAccess As Boolean
        Get
            ' Design mode returns False here, so in design mode every Request flag reads as False.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestSpecialAccess, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSpecialAccess", Result) Then
                ' Uses the same override-then-text lookup as the other Request labels, keyed by
                ' "ServiceType_RequestSpecialAccess" and "RequestSpecialAccess".
                Result = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The result depends only on the setting from UserCodeCheckVisibility, never on ViewMode or on
    ''' the flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestPupilConsents")>
    Public ReadOnly Property ServiceType_RequestPupilConsents As Boolean
        Get
            ' A missing service type gives False through the inner If, which keeps the result a
            ' plain Boolean.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestPupilConsents, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestPupilConsents", Result) Then
                ' The English default "Request Pupil Consents" is used only when no override and
                ' no text entry is found.
                Result = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Hidden and any unrecognised setting give False, and Visible and VisibleWhenValueSet give
    ''' True.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestShareInfo")>
    Public ReadOnly Property ServiceType_RequestShareInfo As Boolean
        Get
            ' Reads RequestShareInfo from the service type on each call and stores nothing.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestShareInfo, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestShareInfo", Result) Then
                ' The fallback key "RequestShareInfo" is the column name given to the attribute.
                Result = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' As with the other Request flags, both VisibleWhenValueSet branches return True.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestEthnicity")>
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            ' The same False fallback as the other Request flags, both in design mode and when the
            ' service type is missing.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestEthnicity, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestEthnicity", Result) Then
                ' The label is taken from the override when UserGetLabelDsc returns True, and
                ' otherwise from GetTextString.
                Result = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Example: with the setting Hidden, this returns False even though the flag may be True on the
    ''' service type.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestFSM")>
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            ' Reads RequestFSM from the service type. A missing service type and an unset flag
            ' both give False.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestFSM, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestFSM", Result) Then
                ' The default text keeps "FSM" exactly as the column name writes it.
                Result = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The visibility key matches the label override key "ServiceType_RequestFSM".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValueSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.RecordCardViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestLAC")>
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            ' Uses the same False fallback as the other Request flags, in both design mode and
            ' when the service type is missing.
            Return If(Bootstrapper.IsDesignMode, False, If(ServiceType_ServiceTypeLK?.RequestLAC, False))
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestLAC", Result) Then
                ' Uses the same override-then-text lookup as the other Request labels, keyed by
                ' "ServiceType_RequestLAC" and "RequestLAC".
                Result = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            End If
            ' Returns the override text when one was found, and otherwise the GetTextString
            ' result.
            Return Result
        End Get
    End Property

#End Region
End Class
