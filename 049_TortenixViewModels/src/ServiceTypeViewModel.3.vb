' Exposes selected fields of a service-type record to a bound form: five optional email-template
' references (nullable Guid) and two day-count settings (Byte). Each field has a value property, a
' label, a visibility flag and a tooltip, and each template also has an _IsChecked checkbox. Every
' value getter reads ItemModel first, then LKServiceTypeViewModel by property name, and otherwise
' returns Nothing. Every value setter writes through ChangePropertyValue, raises a change
' notification only when that call returns True, and then always calls PropertyModified. The
' checkbox setters drive the template values and re-raise Visible, so bound controls re-read
' whether the matching picker should show.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels


Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ServiceTypeModel)

    ''' <summary>
    ''' Checkbox that turns the optional approval-success template on or off. Its checked state is
    ''' not stored anywhere; it is derived each time from whether the template Guid has a value.
    ''' </summary>
    Public Property EmailTemplateApplicationForApprovalSucesss_IsChecked As Boolean
        Get
            ' Derived state: checked exactly when the template Guid is non-Nothing, so clearing
            ' the Guid anywhere else also unchecks the box.
            Return EmailTemplateApplicationForApprovalSucesss.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the previous checked state,
            ' not the new one.
            Dim original = EmailTemplateApplicationForApprovalSucesss.HasValue
            ' Unchecking clears the template through its own property, which runs that property's
            ' setter and change-tracking logic.
            If value = False Then
                EmailTemplateApplicationForApprovalSucesss = Nothing
            Else
                ' Checking needs a template to select. With an empty lookup list only a message is
                ' shown and no template is assigned, so the derived checked state stays False.
                If AvailableEmailTemplateLK.Count = 0 Then
                    DisplayMessage("Select " & EmailTemplateApplicationForApprovalSucesss_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' The first entry of AvailableEmailTemplateLK becomes the default pick. This
                    ' goes through the _EmailTemplateLK property rather than writing the Guid
                    ' directly.
                    EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK))
                End If
            End If
            ' Raised on both branches, including the empty-list branch. This lets a bound checkbox
            ' the user ticked snap back to the real derived state, and lets the picker's
            ' visibility be re-evaluated.
            RaisePropertyChanged(NameOf(EmailTemplateApplicationForApprovalSucesss_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateApplicationForApprovalSucesss_Visible))
            ' Change tracking always runs, even when nothing changed. It receives the old checked
            ' state and the literal True as its third argument.
            Me.PropertyModified(NameOf(EmailTemplateApplicationForApprovalSucesss_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Decides whether the approval-success template editor shows. The user-code visibility check
    ''' is applied first; only a Writable result looks at the view mode and the current value.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            ' The field is looked up by its property name, so renaming the property changes which
            ' visibility rule applies.
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationForApprovalSucesss))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    ' In Edit mode a writable template shows only once one is set. With Nothing it
                    ' stays hidden until the checkbox assigns one and re-raises this property.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(EmailTemplateApplicationForApprovalSucesss Is Nothing, False, True)
                    Else
                        Return True
                    End If
                ' Any enum value not listed here hides the field, so a new CheckVisibilityEnum
                ' member defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip text. A user-defined tooltip wins; otherwise a fixed prompt built from the property
    ''' name is used.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationForApprovalSucesss_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateApplicationForApprovalSucesss))
            ' VB's string = treats Nothing as equal to "", so a Nothing result from
            ' UserDefinedToolTip also falls back to the default prompt.
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateApplicationForApprovalSucesss"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' The attribute ties this property to the tblServiceType column of the same name.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(EmailTemplateApplicationRejected))>
    Public Property EmailTemplateApplicationRejected As Guid?
        Get
            ' The design-mode check comes first, so neither ItemModel nor the lookup view model is
            ' touched when rendering in a designer.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The loaded record takes priority. The lookup view model is read only when there is
            ' no ItemModel.
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailTemplateApplicationRejected
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' Fallback read by property name through a generic accessor. The string key must
                ' match the name the lookup exposes.
                Return LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(EmailTemplateApplicationRejected))
            End If
            ' With neither source present the template reads as Nothing, so the checkbox shows
            ' unchecked.
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The setter dereferences ItemModel without a check, unlike the getter, so assignments
            ' assume a loaded record.
            Dim original = ItemModel.EmailTemplateApplicationRejected
            ' The notification is raised only when ChangePropertyValue returns True. The old value
            ' is kept above for change tracking either way.
            If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateApplicationRejected, value, NameOf(EmailTemplateApplicationRejected)) Then
                RaisePropertyChanged(NameOf(EmailTemplateApplicationRejected))
            End If
            ' Called whether or not the value changed, with the value captured before
            ' ChangePropertyValue ran.
            Me.PropertyModified(NameOf(EmailTemplateApplicationRejected), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Display label. When UserGetLabelDsc reports False, the text comes from
    ''' EnsembleViewModel.GetTextString keyed by the property name, with a spaced-out English
    ''' default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationRejected_Label As String
        Get
            Dim strLabel = ""
            ' When this returns True, strLabel holds whatever the call left in it, and no default
            ' is applied.
            If UserGetLabelDsc(NameOf(EmailTemplateApplicationRejected), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(EmailTemplateApplicationRejected), "Email Template Application Rejected")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for the rejection template; it works like the approval-success checkbox. Its
    ''' message text includes this field's label, so the label rules above apply to the dialog title
    ''' too.
    ''' </summary>
    Public Property EmailTemplateApplicationRejected_IsChecked As Boolean
        Get
            Return EmailTemplateApplicationRejected.HasValue
        End Get
        Set(value As Boolean)
            ' The pre-change HasValue, for example False when no template was set, is what
            ' PropertyModified records as the original value.
            Dim original = EmailTemplateApplicationRejected.HasValue
            If value = False Then
                EmailTemplateApplicationRejected = Nothing
            Else
                ' Example: with zero templates defined, ticking the box shows the message, nothing
                ' is assigned, and the raised IsChecked notification lets the binding re-read
                ' False.
                If AvailableEmailTemplateLK.Count = 0 Then
                    DisplayMessage("Select " & EmailTemplateApplicationRejected_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Index 0 is safe here only because the Count = 0 case is handled just above.
                    EmailTemplateApplicationRejected_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateApplicationRejected_EmailTemplateLK))
                End If
            End If
            ' Re-raising Visible matters here. In Edit mode the rejection picker is hidden while
            ' the Guid is Nothing and must appear once a template is picked.
            RaisePropertyChanged(NameOf(EmailTemplateApplicationRejected_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateApplicationRejected_Visible))
            Me.PropertyModified(NameOf(EmailTemplateApplicationRejected_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Same rule as the other templates: DoesNotExist hides, ReadOnly shows, and Writable depends
    ''' on the view mode and whether a value is present.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateApplicationRejected))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    ' Example: Writable, Edit mode, EmailTemplateApplicationRejected = Nothing
                    ' returns False; once a template is picked it returns True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(EmailTemplateApplicationRejected Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Falls back to "Enter " plus the raw property name when no user-defined tooltip exists.
    ''' </summary>
    Public ReadOnly Property EmailTemplateApplicationRejected_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateApplicationRejected))
            ' The fallback text uses the identifier as written, not the spaced label.
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateApplicationRejected"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Waiting-list template, mapped to the column of the same name in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(EmailTemplateWaitingList))>
    Public Property EmailTemplateWaitingList As Guid?
        Get
            ' Design-mode short-circuit, evaluated before any model access.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailTemplateWaitingList
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(EmailTemplateWaitingList))
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Same unchecked ItemModel access as the other setters. Assigning before a record is
            ' loaded fails here rather than in ChangePropertyValue.
            Dim original = ItemModel.EmailTemplateWaitingList
            If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateWaitingList, value, NameOf(EmailTemplateWaitingList)) Then
                RaisePropertyChanged(NameOf(EmailTemplateWaitingList))
            End If
            Me.PropertyModified(NameOf(EmailTemplateWaitingList), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label with user override first, then the text resource keyed by name, then the English
    ''' default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(EmailTemplateWaitingList), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(EmailTemplateWaitingList), "Email Template Waiting List")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Waiting-list checkbox, derived from EmailTemplateWaitingList.HasValue like the others.
    ''' </summary>
    Public Property EmailTemplateWaitingList_IsChecked As Boolean
        Get
            Return EmailTemplateWaitingList.HasValue
        End Get
        Set(value As Boolean)
            Dim original = EmailTemplateWaitingList.HasValue
            If value = False Then
                ' Setting Nothing here goes through the full setter, so the value change and its
                ' own PropertyModified are recorded before the checkbox's own record below.
                EmailTemplateWaitingList = Nothing
            Else
                If AvailableEmailTemplateLK.Count = 0 Then
                    ' Shown instead of selecting anything when the template lookup list is empty.
                    DisplayMessage("Select " & EmailTemplateWaitingList_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    EmailTemplateWaitingList_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateWaitingList_EmailTemplateLK))
                End If
            End If
            RaisePropertyChanged(NameOf(EmailTemplateWaitingList_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateWaitingList_Visible))
            Me.PropertyModified(NameOf(EmailTemplateWaitingList_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Visibility of the waiting-list template editor.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateWaitingList))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Hidden while empty in Edit mode; shown in any other view mode regardless
                        ' of value.
                        Return If(EmailTemplateWaitingList Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' User tooltip or the default prompt.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingList_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateWaitingList))
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateWaitingList"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Waiting-list invitation template, bound to tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(EmailTemplateWaitingListInvitation))>
    Public Property EmailTemplateWaitingListInvitation As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailTemplateWaitingListInvitation
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(EmailTemplateWaitingListInvitation))
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Original value kept for PropertyModified, which runs even when ChangePropertyValue
            ' reports no change.
            Dim original = ItemModel.EmailTemplateWaitingListInvitation
            If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateWaitingListInvitation, value, NameOf(EmailTemplateWaitingListInvitation)) Then
                RaisePropertyChanged(NameOf(EmailTemplateWaitingListInvitation))
            End If
            Me.PropertyModified(NameOf(EmailTemplateWaitingListInvitation), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label lookup order: user description, text resource, built-in default.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(EmailTemplateWaitingListInvitation), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(EmailTemplateWaitingListInvitation), "Email Template Waiting List Invitation")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Invitation checkbox. Unchecking clears the Guid; checking picks the first available
    ''' template.
    ''' </summary>
    Public Property EmailTemplateWaitingListInvitation_IsChecked As Boolean
        Get
            Return EmailTemplateWaitingListInvitation.HasValue
        End Get
        Set(value As Boolean)
            Dim original = EmailTemplateWaitingListInvitation.HasValue
            If value = False Then
                EmailTemplateWaitingListInvitation = Nothing
            Else
                If AvailableEmailTemplateLK.Count = 0 Then
                    ' The message title combines "Select " with this field's current label, so a
                    ' user-overridden label appears in the dialog.
                    DisplayMessage("Select " & EmailTemplateWaitingListInvitation_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    EmailTemplateWaitingListInvitation_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateWaitingListInvitation_EmailTemplateLK))
                End If
            End If
            RaisePropertyChanged(NameOf(EmailTemplateWaitingListInvitation_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateWaitingListInvitation_Visible))
            Me.PropertyModified(NameOf(EmailTemplateWaitingListInvitation_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Visibility of the invitation template editor.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateWaitingListInvitation))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Example: in any non-Edit mode a writable invitation field shows even
                        ' when no template is set.
                        Return If(EmailTemplateWaitingListInvitation Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip with the name-based fallback.
    ''' </summary>
    Public ReadOnly Property EmailTemplateWaitingListInvitation_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateWaitingListInvitation))
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateWaitingListInvitation"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Study-offer template, bound to tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(EmailTemplateStudyOffer))>
    Public Property EmailTemplateStudyOffer As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailTemplateStudyOffer
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(EmailTemplateStudyOffer))
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Requires a non-Nothing ItemModel; the getter's lookup-view-model fallback has no
            ' counterpart when writing.
            Dim original = ItemModel.EmailTemplateStudyOffer
            If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateStudyOffer, value, NameOf(EmailTemplateStudyOffer)) Then
                RaisePropertyChanged(NameOf(EmailTemplateStudyOffer))
            End If
            Me.PropertyModified(NameOf(EmailTemplateStudyOffer), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label for the study-offer template.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyOffer_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(EmailTemplateStudyOffer), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(EmailTemplateStudyOffer), "Email Template Study Offer")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Study-offer checkbox, same pattern as the other template checkboxes.
    ''' </summary>
    Public Property EmailTemplateStudyOffer_IsChecked As Boolean
        Get
            Return EmailTemplateStudyOffer.HasValue
        End Get
        Set(value As Boolean)
            Dim original = EmailTemplateStudyOffer.HasValue
            If value = False Then
                EmailTemplateStudyOffer = Nothing
            Else
                If AvailableEmailTemplateLK.Count = 0 Then
                    DisplayMessage("Select " & EmailTemplateStudyOffer_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    ' Assigning the lookup entry raises its own notification next, so a bound
                    ' picker shows the default selection.
                    EmailTemplateStudyOffer_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateStudyOffer_EmailTemplateLK))
                End If
            End If
            RaisePropertyChanged(NameOf(EmailTemplateStudyOffer_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateStudyOffer_Visible))
            Me.PropertyModified(NameOf(EmailTemplateStudyOffer_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Study-offer editor visibility.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateStudyOffer))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return If(EmailTemplateStudyOffer Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip with the name-based fallback.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyOffer_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateStudyOffer))
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateStudyOffer"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Study-accepted template, bound to tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(EmailTemplateStudyAccepted))>
    Public Property EmailTemplateStudyAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EmailTemplateStudyAccepted
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)(NameOf(EmailTemplateStudyAccepted))
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim original = ItemModel.EmailTemplateStudyAccepted
            ' Notification depends on ChangePropertyValue's result; change tracking below does
            ' not.
            If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateStudyAccepted, value, NameOf(EmailTemplateStudyAccepted)) Then
                RaisePropertyChanged(NameOf(EmailTemplateStudyAccepted))
            End If
            Me.PropertyModified(NameOf(EmailTemplateStudyAccepted), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label for the study-accepted template.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyAccepted_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(EmailTemplateStudyAccepted), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(EmailTemplateStudyAccepted), "Email Template Study Accepted")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Study-accepted checkbox.
    ''' </summary>
    Public Property EmailTemplateStudyAccepted_IsChecked As Boolean
        Get
            Return EmailTemplateStudyAccepted.HasValue
        End Get
        Set(value As Boolean)
            Dim original = EmailTemplateStudyAccepted.HasValue
            If value = False Then
                EmailTemplateStudyAccepted = Nothing
            Else
                If AvailableEmailTemplateLK.Count = 0 Then
                    ' Empty lookup list: the user is told to define a template first, and the box
                    ' stays unchecked because no Guid was set.
                    DisplayMessage("Select " & EmailTemplateStudyAccepted_Label, "No 'Email Templates' found. Please close this form and define at least one 'Email Template' in order to select this option")
                Else
                    EmailTemplateStudyAccepted_EmailTemplateLK = AvailableEmailTemplateLK(0)
                    RaisePropertyChanged(NameOf(EmailTemplateStudyAccepted_EmailTemplateLK))
                End If
            End If
            RaisePropertyChanged(NameOf(EmailTemplateStudyAccepted_IsChecked))
            RaisePropertyChanged(NameOf(EmailTemplateStudyAccepted_Visible))
            Me.PropertyModified(NameOf(EmailTemplateStudyAccepted_IsChecked), original, True)
        End Set
    End Property


    ''' <summary>
    ''' Study-accepted editor visibility.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailTemplateStudyAccepted))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Edit mode with no template set hides the editor until the checkbox
                        ' supplies one.
                        Return If(EmailTemplateStudyAccepted Is Nothing, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip with the name-based fallback.
    ''' </summary>
    Public ReadOnly Property EmailTemplateStudyAccepted_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(EmailTemplateStudyAccepted))
            If strToolTip = "" Then strToolTip = "Enter EmailTemplateStudyAccepted"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Day count stored as a Byte, so it can hold only 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(DaysEvaluationOffersOpen))>
    Public Property DaysEvaluationOffersOpen As Byte
        Get
            ' Design mode returns 1 without reading any model.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DaysEvaluationOffersOpen
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Byte)(NameOf(DaysEvaluationOffersOpen))
            End If
            ' Return Nothing from a Byte property yields 0, so a missing record and lookup read as
            ' zero days.
            Return Nothing
        End Get
        Set(value As Byte)
            ' Same unchecked ItemModel access as the template setters.
            Dim original = ItemModel.DaysEvaluationOffersOpen
            If ChangePropertyValue(Of Byte)(ItemModel.DaysEvaluationOffersOpen, value, NameOf(DaysEvaluationOffersOpen)) Then
                RaisePropertyChanged(NameOf(DaysEvaluationOffersOpen))
            End If
            Me.PropertyModified(NameOf(DaysEvaluationOffersOpen), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label for the offers-open day count.
    ''' </summary>
    Public ReadOnly Property DaysEvaluationOffersOpen_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(DaysEvaluationOffersOpen), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(DaysEvaluationOffersOpen), "Days Evaluation Offers Open")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields have no checkbox, so both view-mode branches show the field and only the
    ''' user-code check can hide it.
    ''' </summary>
    Public ReadOnly Property DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DaysEvaluationOffersOpen))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    ' Unlike the template fields, Edit mode does not hide an empty value here; a
                    ' Byte is never Nothing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip with the name-based fallback.
    ''' </summary>
    Public ReadOnly Property DaysEvaluationOffersOpen_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(DaysEvaluationOffersOpen))
            If strToolTip = "" Then strToolTip = "Enter DaysEvaluationOffersOpen"
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Waiting-list invites day count, also a Byte in the range 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(DaysWaitingListInvitesOpen))>
    Public Property DaysWaitingListInvitesOpen As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DaysWaitingListInvitesOpen
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Byte)(NameOf(DaysWaitingListInvitesOpen))
            End If
            ' Falls through to 0 when neither ItemModel nor the lookup view model is available.
            Return Nothing
        End Get
        Set(value As Byte)
            Dim original = ItemModel.DaysWaitingListInvitesOpen
            If ChangePropertyValue(Of Byte)(ItemModel.DaysWaitingListInvitesOpen, value, NameOf(DaysWaitingListInvitesOpen)) Then
                RaisePropertyChanged(NameOf(DaysWaitingListInvitesOpen))
            End If
            ' Recorded with the pre-change value whether or not ChangePropertyValue applied the
            ' new one.
            Me.PropertyModified(NameOf(DaysWaitingListInvitesOpen), original, True)
        End Set
    End Property

    ''' <summary>
    ''' Label for the invites-open day count.
    ''' </summary>
    Public ReadOnly Property DaysWaitingListInvitesOpen_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc(NameOf(DaysWaitingListInvitesOpen), strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString(NameOf(DaysWaitingListInvitesOpen), "Days Waiting List Invites Open")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on the user-code check: ReadOnly and Writable show the field, and
    ''' everything else hides it.
    ''' </summary>
    Public ReadOnly Property DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DaysWaitingListInvitesOpen))
                Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Writable
                    ' Both branches return True, so the view mode has no effect for this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip for the invites-open day count.
    ''' </summary>
    Public ReadOnly Property DaysWaitingListInvitesOpen_ToolTip As String
        Get
            Dim strToolTip = Me.UserDefinedToolTip(NameOf(DaysWaitingListInvitesOpen))
            ' A Nothing or empty user tooltip falls back to the name-based prompt.
            If strToolTip = "" Then strToolTip = "Enter DaysWaitingListInvitesOpen"
            Return strToolTip
        End Get
    End Property


End Class
