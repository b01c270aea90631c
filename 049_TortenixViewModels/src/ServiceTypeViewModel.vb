' Exposes the fields of a service type record (its key, description, category, optional
' department, terms and conditions, and sender and reply addresses) as bindable properties for a
' record card view. Each field follows the same pattern: a getter that reads from ItemModel or,
' when no model is attached, from the LKServiceTypeViewModel lookup row; a setter that writes
' ItemModel, raises change notifications and reports the modification; and _Label, _Visible and
' _ToolTip companions that try a user-code override first and then fall back to built-in defaults.
' Getters check Bootstrapper.isDesignMode first, so the designer gets fixed values without
' touching any model. The terms-and-conditions text is loaded lazily on first read of an existing
' record, and Department_IsChecked drives the optional department through the Department property
' and the department lookup.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)

#Region "View Models"

#End Region

#Region "Ensemble View Models"
#Region "Department Subscription"

    ''' <summary>
    ''' Lookup view model for the optional Department foreign key; Department_IsChecked assigns a
    ''' department lookup entry when the option is switched on.
    ''' </summary>
    Private m_Department_DepartmentLK As LKDepartmentViewModel
#End Region
#Region "EmailTemplate Subscription"

#Region "EmailTemplate::Email_Template_Application_Success"
    ''' <summary>
    ''' This and the following nine fields share the LKEmailTemplateViewModel type but are kept
    ''' separate, one per email template role named in their regions, so each role holds its own
    ''' template selection.
    ''' </summary>
    Private m_EmailTemplateApplicationSuccess_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Welcome_Message"
    Private m_EmailTemplateWelcomeMessage_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Withdrawal_Processed"
    Private m_EmailTemplateWithdrawalProcessed_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Application_Accepted"
    Private m_EmailTemplateApplicationAccepted_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Application_For_Approval_Sucesss"
    Private m_EmailTemplateApplicationForApprovalSucesss_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Application_Rejected"
    Private m_EmailTemplateApplicationRejected_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Waiting_List"
    Private m_EmailTemplateWaitingList_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Waiting_List_Invitation"
    Private m_EmailTemplateWaitingListInvitation_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Study_Offer"
    Private m_EmailTemplateStudyOffer_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#Region "EmailTemplate::Email_Template_Study_Accepted"
    Private m_EmailTemplateStudyAccepted_EmailTemplateLK As LKEmailTemplateViewModel
#End Region
#End Region
#Region "User Subscription"

#Region "User::Manager"
    ''' <summary>
    ''' Two separate user lookups, one for the manager role and one for the assistant manager role,
    ''' so the two selections stay independent.
    ''' </summary>
    Private m_Manager_UserLK As LKUserViewModel
#End Region
#Region "User::Assistant_Manager"
    Private m_AssistantManager_UserLK As LKUserViewModel
#End Region
#End Region
#End Region

#Region "Properties"

    Private m_MediaData As Byte()

#Region "ServiceType"
    ''' <summary>
    ''' The getter tries its sources in a fixed order: design mode, then the attached ItemModel,
    ''' then the lookup row, then Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            Dim Result As Guid
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.ServiceType
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' The lookup row exposes the key under the column "ID", not "ServiceType", so the
                ' read uses that name.
                Result = LKServiceTypeViewModel.GetValue(Of Guid)("ID")
            Else
                ' Assigning Nothing to a non-nullable Guid yields the default value of Guid, so
                ' with no model and no lookup row the caller still gets a Guid and cannot tell
                ' that nothing was found.
                Result = Nothing
            End If
            Return Result
        End Get
        Set(value As Guid)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified receives
            ' the value as it was before the write; the setter assumes ItemModel is attached.
            Dim OldValue As Guid = ItemModel.ServiceType
            ' The change notification is raised only when ChangePropertyValue returns True, while
            ' PropertyModified on the next line runs on every assignment, whether or not the value
            ' changed.
            If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
            PropertyModified(Of Guid)("ServiceType", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result and returns True when user code supplies a label;
            ' otherwise the text comes from EnsembleViewModel.GetTextString under the key
            ' "ServiceType", with "Service Type" as the default.
            If Not UserGetLabelDsc("ServiceType", Result) Then Result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Visibility rule shared by every field: a user-code Hidden or Visible result wins
            ' outright, Default falls back to the field's own rule, and any other result hides the
            ' field.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' For this key field the Default case gives True in both View and edit modes.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            ' UserDefinedToolTip supplies a user-defined tooltip; an empty result falls back to
            ' the built-in text.
            Dim Result As String = UserDefinedToolTip("ServiceType")
            If Result = "" Then Result = "Enter ServiceType"
            Return Result
        End Get
    End Property
#End Region

#Region "ServiceTypeDsc"
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public Property ServiceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ServiceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeDsc
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("ServiceTypeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so a binding that pushes Nothing leaves
            ' the model unchanged and raises no notification.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.ServiceTypeDsc
                If ChangePropertyValue(Of String)(ItemModel.ServiceTypeDsc, value, "ServiceTypeDsc") Then RaisePropertyChanged("ServiceTypeDsc")
                PropertyModified(Of String)("ServiceTypeDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceTypeDsc", Result) Then Result = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so in View mode the
                        ' field is hidden both when the description is empty and when it is
                        ' missing.
                        If ServiceTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ServiceTypeDsc")
            If Result = "" Then Result = "Enter ServiceTypeDsc"
            Return Result
        End Get
    End Property
#End Region

#Region "ServiceTypeCategory"
    ''' <summary>
    ''' The read-only display text for the numeric category, which the UI shows instead of the raw
    ''' byte.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-code formatter takes precedence; the Select Case below runs only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("ServiceTypeCategory", Result) Then
                ' Each Case matches one exact value, so the order of the arms does not matter; for
                ' example, a category of 8 gives "Pupil 1 to 1 Tuition" and 10 gives "Indirect
                ' Tuition".
                Select Case ServiceTypeCategory
                    Case 1
                        Result = "Centre Direct Tuition"
                    Case 10
                        Result = "Indirect Tuition"
                    Case 2
                        Result = "Event"
                    Case 3
                        Result = "School Direct Tuition"
                    Case 4
                        Result = "Group Membership"
                    Case 5
                        Result = "Audition"
                    Case 6
                        Result = "Hire"
                    Case 7
                        Result = "Exams Sessions"
                    Case 8
                        Result = "Pupil 1 to 1 Tuition"
                    Case 9
                        Result = "Study"
                    Case Else
                        ' Values outside 1 to 10 fall through to an empty string, and so does an
                        ' unset category, because comparing a Nothing Byte? with a Case value does
                        ' not match.
                        Result = ""
                End Select
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so a record that has no category yet reads as Nothing rather than 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte?
        Get
            Dim Result As Byte?
            If Bootstrapper.isDesignMode Then
                ' In design mode the category is 1, so ServiceTypeCategory_Formatted shows "Centre
                ' Direct Tuition" in the designer.
                Result = 1
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.ServiceTypeCategory
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Result = LKServiceTypeViewModel.GetValue(Of Byte?)("ServiceTypeCategory")
            Else
                Result = Nothing
            End If
            Return Result
        End Get
        Set(value As Byte?)
            ' Only a value that is present is written, so this setter cannot clear a category once
            ' it is set; assigning Nothing does nothing.
            If value.HasValue Then
                Dim OldValue As Byte? = ItemModel.ServiceTypeCategory
                ' The unwrapped byte is passed, so ChangePropertyValue is called with the
                ' non-nullable type even though the property is Byte?.
                If ChangePropertyValue(Of Byte)(ItemModel.ServiceTypeCategory, value.Value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                    ' ServiceTypeCategory_Formatted is derived from this value, so it is notified
                    ' as well; without this line the displayed category text would stay stale
                    ' after a change.
                    RaisePropertyChanged("ServiceTypeCategory_Formatted")
                End If
                ' The old value is passed as Byte? so that a first assignment on a record with no
                ' category records Nothing as the previous value.
                PropertyModified(Of Byte?)("ServiceTypeCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", Result) Then Result = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ServiceTypeCategory")
            If Result = "" Then Result = "Select the type of Service this will be. Note once you have saved this record this value cannot be changed "
            Return Result
        End Get
    End Property
#End Region

#Region "Department"
    <VSEditor("tblServiceType", "Department")>
    Public Property Department As Guid?
        Get
            Dim Result As Guid?
            If Bootstrapper.isDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Copies the nullable value through unchanged: a model with no department gives
                ' Nothing.
                If ItemModel.Department.HasValue Then
                    Result = ItemModel.Department
                Else
                    Result = Nothing
                End If
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Result = LKServiceTypeViewModel.GetValue(Of Guid?)("Department")
            Else
                Result = Nothing
            End If
            Return Result
        End Get
        Set(value As Guid?)
            ' Unlike the string and category setters, this one accepts Nothing;
            ' Department_IsChecked relies on that to clear the department.
            Dim OldValue As Guid? = ItemModel.Department
            If ChangePropertyValue(Of Guid?)(ItemModel.Department, value, "Department") Then RaisePropertyChanged("Department")
            PropertyModified(Of Guid?)("Department", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Department_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Department", Result) Then Result = EnsembleViewModel.GetTextString("Department", "Department")
            Return Result
        End Get
    End Property

    Public Property Department_IsChecked As Boolean
        Get
            ' The checkbox state is derived from the department value itself and is not stored
            ' separately, so it always matches Department.
            Return Department.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            OldValue = Department.HasValue
            ' Unchecking clears the department through the Department setter, which raises its own
            ' notifications and records its own modification.
            If Not value Then
                Department = Nothing
            Else
                ' Checking needs at least one department to choose from; with none available the
                ' user gets a message and Department stays Nothing.
                If AvailableDepartmentLK.Count = 0 Then
                    DisplayMessage("Select " & Department_Label, "No 'Departments' found. Please close this form and define at least one 'Department' in order to select this option")
                Else
                    ' Checking the box selects the first available department as the initial
                    ' choice, which the user can then change in the lookup.
                    Department_DepartmentLK = AvailableDepartmentLK(0)
                    RaisePropertyChanged("Department_DepartmentLK")
                End If
            End If
            ' Raised in every case, including when no department was found, so a bound checkbox
            ' re-reads the getter and falls back to unchecked when Department is still Nothing.
            RaisePropertyChanged("Department_IsChecked")
            ' Department_Visible depends on whether Department has a value in View mode, so it is
            ' refreshed together with the checkbox.
            RaisePropertyChanged("Department_Visible")
            ' The modification is recorded with the checked state as it was before the change, in
            ' addition to any record the Department setter made.
            PropertyModified(Of Boolean)("Department_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty department hides the field; in edit mode it stays
                        ' visible so a department can be chosen.
                        If Not Department.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Department_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Department")
            If Result = "" Then Result = "Enter Department"
            Return Result
        End Get
    End Property
#End Region

#Region "TermsAndConditionsURL"
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
    Public Property TermsAndConditionsURL As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TermsAndConditionsURL
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("TermsAndConditionsURL")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.TermsAndConditionsURL
                If ChangePropertyValue(Of String)(ItemModel.TermsAndConditionsURL, value, "TermsAndConditionsURL") Then RaisePropertyChanged("TermsAndConditionsURL")
                PropertyModified(Of String)("TermsAndConditionsURL", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermsAndConditionsURL", Result) Then Result = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return Result
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other text fields, Nothing and "" both hide the field in
                        ' View mode.
                        If TermsAndConditionsURL = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsURL_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("TermsAndConditionsURL")
            If Result = "" Then Result = "Enter TermsAndConditionsURL"
            Return Result
        End Get
    End Property
#End Region

#Region "TermsAndConditions"
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public Property TermsAndConditions As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditions Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Lazy load: for a record that is not newly Added, the first read calls
                ' ReadTermsAndConditions. The _Read flag stops repeat loads, and the _Reading flag
                ' stops a nested call while a load is under way. Added records skip the load and
                ' return whatever the model holds.
                If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.TermsAndConditions_Read AndAlso Not ItemModel.TermsAndConditions_Reading Then ReadTermsAndConditions()
                Return ItemModel.TermsAndConditions
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("TermsAndConditions")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.TermsAndConditions
                If ChangePropertyValue(Of String)(ItemModel.TermsAndConditions, value, "TermsAndConditions") Then RaisePropertyChanged("TermsAndConditions")
                ' The text has its own modified flag, set on every non-Nothing assignment even
                ' when the value did not change, on top of the general PropertyModified tracking.
                ItemModel.TermsAndConditions_Modified = True
                PropertyModified(Of String)("TermsAndConditions", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TermsAndConditions_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TermsAndConditions", Result) Then Result = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
            Return Result
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Calling the getter here can trigger ReadTermsAndConditions, so
                        ' evaluating this property in View mode on an existing record loads the
                        ' text before deciding visibility.
                        If TermsAndConditions = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermsAndConditions_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("TermsAndConditions")
            If Result = "" Then Result = "Enter TermsAndConditions"
            Return Result
        End Get
    End Property
#End Region

#Region "FromEmail"
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FromEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FromEmail
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("FromEmail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, as in the other string setters, so the sender address can be
            ' emptied only by assigning "".
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.FromEmail
                If ChangePropertyValue(Of String)(ItemModel.FromEmail, value, "FromEmail") Then RaisePropertyChanged("FromEmail")
                PropertyModified(Of String)("FromEmail", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("FromEmail", Result) Then Result = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            Return Result
        End Get
    End Property

    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank sender address hides the field, whether it is
                        ' Nothing or "".
                        If FromEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("FromEmail")
            If Result = "" Then Result = "Enter FromEmail"
            Return Result
        End Get
    End Property
#End Region

#Region "ReplyEmail"
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ReplyEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReplyEmail
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("ReplyEmail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same pattern as FromEmail: Nothing is ignored, the old value is captured, the
            ' notification is raised only on a real change, and the modification is always
            ' recorded.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.ReplyEmail
                If ChangePropertyValue(Of String)(ItemModel.ReplyEmail, value, "ReplyEmail") Then RaisePropertyChanged("ReplyEmail")
                PropertyModified(Of String)("ReplyEmail", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ReplyEmail", Result) Then Result = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank reply address hides the field; in edit mode it is
                        ' always shown.
                        If ReplyEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            ' A user-defined tooltip wins; otherwise the field falls back to its built-in "Enter
            ' ReplyEmail" text.
            Dim Result As String = UserDefinedToolTip("ReplyEmail")
            If Result = "" Then Result = "Enter ReplyEmail"
            Return Result
        End Get
    End Property
#End Region

#End Region

End Class
