' Exposes the columns of one issue record to a bound form, with up to four properties per column:
' the value, a label, a visibility flag and a tooltip, plus an IsChecked flag for nullable IDs.
' Each value getter tries its sources in a fixed order: a fixed design-mode value, then the typed
' IssueModel, then the LKIssueViewModel row by column name, then a type default. Each setter
' writes only into IssueModel and raises change notifications for the value and for the properties
' derived from it. It then marks the model, this item and, when Attached, the parent collection as
' modified, and reports the old value through PropertyModified. Labels, tooltips and visibility
' check user hooks first and fall back to language strings and view-mode rules, so edits need
' ItemModel to be set first.
Imports System.Diagnostics.CodeAnalysis
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.BusinessDomain
Imports Tortenix.Xperios.ViewModels.LookupTables

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Member Variables"

    ''' <summary>
    ''' Lists of lookup view models, one list for each lookup kind: area, classification, severity
    ''' and team.
    ''' </summary>
    Private m_IssueAreaLK As List(Of LKIssueAreaViewModel)
    Private m_IssueClassificationLK As List(Of LKIssueClassificationViewModel)
    Private m_IssueSeverityLK As List(Of LKIssueSeverityViewModel)
    Private m_IssueTeamLK As List(Of LKIssueTeamViewModel)
    ''' <summary>
    ''' Single lookup view model instances, one for each foreign-key column of the issue.
    ''' </summary>
    Private m_AllocatedToContactID_ContactLK As LKContactViewModel
    Private m_CustomerID_CustomerLK As LKCustomerViewModel
    Private m_IssueArea_IssueAreaLK As LKIssueAreaViewModel
    Private m_IssueClassification_IssueClassificationLK As LKIssueClassificationViewModel
    Private m_IssueSeverity_IssueSeverityLK As LKIssueSeverityViewModel
    Private m_IssueTeam_IssueTeamLK As LKIssueTeamViewModel
    Private m_IssueReadRequired As Boolean
    Private m_AllocatedToContactID_Name As String
    Private m_AllocatedToContactID As Guid?
    Private m_IssueDetailTabIndex As Integer
    Private m_NewEventTab_Visible As Boolean
    Private m_AllocateIssueTab_Visible As Boolean
    Private _IssueEventViewModelCollection As IssueEventViewModelCollection

    Private m_IssueTeamList As List(Of IssueTeamViewModel)
    Private m_CurrentIssueTeamViewModel As IssueTeamViewModel

    Private m_UserLKContactViewModelCollection As LKContactViewModelCollection
    Private m_SelectedUser As LKContactViewModel
    Private m_AllocatedMode As AllocatedModeEnum
    Private m_SelectedAllocationTabIndex As SelectedTabIndexEnum
    Private m_AllocateToTeamMember_Checked As Boolean
    Private m_Customer_DisplayName As String
    Private m_Customer_CustomerNo As String
    Private m_AddPrivateNote_Checked As Boolean
    Private m_PrivateNote As String
    Private m_SelectedIssueClassificationLK As LKIssueClassificationViewModel
    Private m_SelectedIssueSeverityLK As LKIssueSeverityViewModel
    Private m_SelectedIssueAreaLK As LKIssueAreaViewModel
    Private m_SelectedIssueTeamLK As LKIssueTeamViewModel
    Private m_SelectedIssueTeamMemberLK As LKIssueTeamMemberViewModel
    Private m_tmpIssueRating As Double
    Private m_CloseIssueRating_Visible As Boolean
    Private m_InitialSentiment As Double
    Private _AverageSentiment As Double
    Private m_AverageSentiment_Visible As Boolean
    Private m_AverageSentimentCount As Double

#End Region

#Region "Properties"

    ''' <summary>
    ''' Casts the base class's ParentListCollection to the issue collection type. The setters below
    ''' use it only when Attached is true, to flag the whole list as modified. CType throws if the
    ''' parent is some other collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As IssueViewModelCollection
        Get
            Return CType(ParentListCollection, IssueViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase, which every value property reads from and writes to when it
    ''' is present. The getter throws if ItemModelBase holds a model that is not an IssueModel.
    ''' Assigning a new model changes what every property returns.
    ''' </summary>
    Public Property ItemModel As IssueModel
        Get
            Return CType(ItemModelBase, IssueModel)
        End Get
        Set(value As IssueModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute pairs this property with the tblIssue table and its
    ''' AllocatedToContactID column.
    ''' </summary>
    <VSEditor("tblIssue", "AllocatedToContactID")>
    Public Property AllocatedToContactID As Guid?
        Get
            ' Sources are tried in order: a fixed value in design mode, the loaded IssueModel, the
            ' LKIssueViewModel row read by column name, and finally Nothing when neither object
            ' exists.
            Dim ReturnValue As Guid?
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue check keeps an empty model value as Nothing, so callers see no ID
                ' rather than a Guid.
                If ItemModel.AllocatedToContactID.HasValue Then
                    ReturnValue = ItemModel.AllocatedToContactID
                Else
                    ReturnValue = Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid?)("AllocatedToContactID")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, so a view model backed only
            ' by LKIssueViewModel cannot be edited through this setter.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before the edit.
                Dim OldValue As Guid? = ItemModel.AllocatedToContactID
                ' Notifications are raised only when ChangePropertyValue reports a change. The
                ' _Visible property and the lookup property both depend on this ID, so they are
                ' refreshed too and bound controls hide, show or reselect to match.
                If ChangePropertyValue(Of Guid?)(ItemModel.AllocatedToContactID, value, "AllocatedToContactID") Then
                    RaisePropertyChanged("AllocatedToContactID")
                    RaisePropertyChanged("AllocatedToContactID_Visible")
                    RaisePropertyChanged("AllocatedToContactID_AllocatedToContactIDLK")
                End If
                ' These bookkeeping steps run whether or not the value changed. Assigning the same
                ' ID again still marks the model, this item and, when Attached, the parent
                ' collection as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("AllocatedToContactID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc wins. Otherwise the language string keyed by the column name is
    ''' used, with the English text passed as the default.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of the nullable ID: it reads as checked exactly when an ID is present.
    ''' </summary>
    Public Property AllocatedToContactID_IsChecked As Boolean
        Get
            Return AllocatedToContactID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            OldValue = AllocatedToContactID.HasValue
            ' Unchecking clears the ID through the property setter, so all of its notifications
            ' and modification tracking run. Checking assigns nothing and only raises
            ' notifications, so the box keeps reading unchecked until an ID is set some other way.
            If Not value Then
                AllocatedToContactID = Nothing
            End If
            RaisePropertyChanged("AllocatedToContactID_IsChecked")
            RaisePropertyChanged("AllocatedToContactID_Visible")
            ' The logged old value is the HasValue from before the call. For example, unchecking
            ' an allocated issue logs True even though the value is now empty.
            PropertyModified(Of Boolean)("AllocatedToContactID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility overrides everything. With
    ''' Notspecified, View mode hides the field when no contact is allocated, and every other view
    ''' mode shows it so the value can be entered.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("AllocatedToContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AllocatedToContactID.HasValue Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ' Any result not handled above hides the field.
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip text comes first. If none comes back, the language string keyed
    ''' "AllocatedToContactID_ToolTip" is used with its English default.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("AllocatedToContactID")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("AllocatedToContactID_ToolTip", "Enter Allocated To Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Plain Boolean column. Design mode and the case with no backing source both read as False.
    ''' </summary>
    <VSEditor("tblIssue", "Archive")>
    Public Property Archive As Boolean
        Get
            Dim ReturnValue As Boolean
            If Bootstrapper.IsDesignMode Then
                ReturnValue = False
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.Archive
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Boolean)("Archive")
            Else
                ReturnValue = False
            End If
            Return ReturnValue
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.Archive
                ' Only Archive itself is notified, because Archive_Visible does not depend on the
                ' value.
                If ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                ' As with every setter here, modification tracking runs even when the value did
                ' not change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)("Archive", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows Archive in every view mode. Unlike the nullable columns, a Boolean has no
    ''' empty state to hide in View mode.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Archive")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same source order as AllocatedToContactID: design value, IssueModel, LKIssueViewModel column
    ''' "CustomerID", then Nothing.
    ''' </summary>
    <VSEditor("tblIssue", "CustomerID")>
    Public Property CustomerID As Guid?
        Get
            Dim ReturnValue As Guid?
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.CustomerID.HasValue Then
                    ReturnValue = ItemModel.CustomerID
                Else
                    ReturnValue = Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid?)("CustomerID")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.CustomerID
                ' The value change also refreshes CustomerID_Visible, which depends on HasValue in
                ' View mode, and the customer lookup property.
                If ChangePropertyValue(Of Guid?)(ItemModel.CustomerID, value, "CustomerID") Then
                    RaisePropertyChanged("CustomerID")
                    RaisePropertyChanged("CustomerID_Visible")
                    RaisePropertyChanged("CustomerID_CustomerIDLK")
                End If
                ' Bookkeeping runs even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("CustomerID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("CustomerID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of CustomerID. Only unchecking changes data: it clears the ID through the
    ''' setter. Checking leaves the ID unset, so the getter still returns False afterwards.
    ''' </summary>
    Public Property CustomerID_IsChecked As Boolean
        Get
            Return CustomerID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            OldValue = CustomerID.HasValue
            If Not value Then
                CustomerID = Nothing
            End If
            RaisePropertyChanged("CustomerID_IsChecked")
            RaisePropertyChanged("CustomerID_Visible")
            PropertyModified(Of Boolean)("CustomerID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same rule as the allocated contact: in View mode with Notspecified, an issue with no
    ''' customer hides this field.
    ''' </summary>
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not CustomerID.HasValue Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to the "CustomerID_ToolTip" language string when no user text is defined.
    ''' </summary>
    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("CustomerID")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("CustomerID_ToolTip", "Enter Customer ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column. Assigning Nothing to a Guid in VB gives its default value, so this
    ''' property has no unset state and no IsChecked companion.
    ''' </summary>
    <VSEditor("tblIssue", "IssueArea")>
    Public Property IssueArea As Guid
        Get
            Dim ReturnValue As Guid
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.IssueArea
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid)("IssueArea")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueArea
                ' Only the value and the area lookup property are refreshed. IssueArea_Visible
                ' does not depend on the value, so it needs no notification.
                If ChangePropertyValue(Of Guid)(ItemModel.IssueArea, value, "IssueArea") Then
                    RaisePropertyChanged("IssueArea")
                    RaisePropertyChanged("IssueArea_IssueAreaLK")
                End If
                ' Tracking steps run unconditionally once an ItemModel exists.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("IssueArea", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueArea", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it. There is no emptiness check, because the
    ''' value can never be Nothing.
    ''' </summary>
    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueArea_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueArea")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueArea_ToolTip", "Enter Issue Area")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable classification ID. It follows the same source order as the other nullable Guid
    ''' columns.
    ''' </summary>
    <VSEditor("tblIssue", "IssueClassification")>
    Public Property IssueClassification As Guid?
        Get
            Dim ReturnValue As Guid?
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.IssueClassification.HasValue Then
                    ReturnValue = ItemModel.IssueClassification
                Else
                    ReturnValue = Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid?)("IssueClassification")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.IssueClassification
                ' A change refreshes IssueClassification_Visible and the classification lookup
                ' property, which both derive from this value.
                If ChangePropertyValue(Of Guid?)(ItemModel.IssueClassification, value, "IssueClassification") Then
                    RaisePropertyChanged("IssueClassification")
                    RaisePropertyChanged("IssueClassification_Visible")
                    RaisePropertyChanged("IssueClassification_IssueClassificationLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("IssueClassification", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueClassification_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueClassification", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of the classification. Unlike the other IsChecked properties, checking it
    ''' tries to select a real classification instead of doing nothing.
    ''' </summary>
    Public Property IssueClassification_IsChecked As Boolean
        Get
            Return IssueClassification.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            OldValue = IssueClassification.HasValue
            If Not value Then
                ' Unchecking clears the classification through the setter, so all of its
                ' notifications and tracking run.
                IssueClassification = Nothing
            ElseIf AvailableIssueClassificationLK.Count = 0 Then
                ' With no classifications available, a message titled with the current label tells
                ' the user to define one. Nothing is assigned, so the box reads back unchecked.
                BaseViewModel.DisplayMessage("Select " & IssueClassification_Label, "No 'Issue Classifications' found. Please close this form and define at least one 'Issue Classification' in order to select this option")
            Else
                ' Picks the first entry as the default. For example, with three available
                ' classifications, index 0 becomes the selection. The assignment goes through the
                ' lookup property, which is expected to set IssueClassification.
                IssueClassification_IssueClassificationLK = AvailableIssueClassificationLK(0)
                RaisePropertyChanged("IssueClassification_IssueClassificationLK")
            End If
            RaisePropertyChanged("IssueClassification_IsChecked")
            RaisePropertyChanged("IssueClassification_Visible")
            ' OldValue reflects HasValue before this call, whichever branch ran.
            PropertyModified(Of Boolean)("IssueClassification_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same emptiness rule as the other nullable columns: in View mode with Notspecified, an
    ''' unclassified issue hides the field.
    ''' </summary>
    Public ReadOnly Property IssueClassification_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not IssueClassification.HasValue Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueClassification_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueClassification")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueClassification_ToolTip", "Enter Issue Classification")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' A user formatting hook wins. Otherwise the pattern "dd-MMM-yy" is applied in the current UI
    ''' culture: two-digit day, the culture's abbreviated month name, and two-digit year. The time
    ''' part is dropped.
    ''' </summary>
    Public ReadOnly Property IssueDateTime_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("IssueDateTime", ReturnValue) Then
                ' CurrentUICulture, not CurrentCulture, decides the month name, so the text
                ' follows the interface language.
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueDateTime)
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' DateTime column. Design mode returns a fixed date and no backing source returns
    ''' DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblIssue", "IssueDateTime")>
    Public Property IssueDateTime As DateTime
        Get
            Dim ReturnValue As DateTime
            If Bootstrapper.IsDesignMode Then
                ReturnValue = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.IssueDateTime
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of DateTime)("IssueDateTime")
            Else
                ' MinValue is the "nothing loaded" result. IssueDateTime_Visible relies on this to
                ' hide the field in View mode.
                ReturnValue = DateTime.MinValue
            End If
            Return ReturnValue
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldValue As DateTime = ItemModel.IssueDateTime
                ' The formatted text derives from this value, so it is refreshed with it.
                If ChangePropertyValue(Of DateTime)(ItemModel.IssueDateTime, value, "IssueDateTime") Then
                    RaisePropertyChanged("IssueDateTime")
                    RaisePropertyChanged("IssueDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of DateTime)("IssueDateTime", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueDateTime_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueDateTime", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Compares against the getter's no-source result. A record without model
                        ' or LKIssueViewModel data therefore shows no date in View mode, but any
                        ' real date is shown.
                        If IssueDateTime = DateTime.MinValue Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueDateTime")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueDateTime_ToolTip", "Enter Issue Date Time")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Key of the issue record. The getter follows the usual source order.
    ''' </summary>
    <VSEditor("tblIssue", "IssueID")>
    Public Property IssueID As Guid
        Get
            Dim ReturnValue As Guid
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.IssueID
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ' The LKIssueViewModel row stores the key under the column name "ID", not
                ' "IssueID". This is the one getter here whose lookup column name differs from the
                ' property name.
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid)("ID")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid)
            ' The key can be reassigned like any other column, and the same tracking runs.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueID
                If ChangePropertyValue(Of Guid)(ItemModel.IssueID, value, "IssueID") Then
                    RaisePropertyChanged("IssueID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("IssueID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueID_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueID", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code hides it. A Guid key has no empty state that the View-mode
    ''' rule could test.
    ''' </summary>
    Public ReadOnly Property IssueID_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueID_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueID")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueID_ToolTip", "Enter Issue ID")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Integer column. Design mode returns 1 and no backing source returns 0.
    ''' </summary>
    <VSEditor("tblIssue", "IssueNo")>
    Public Property IssueNo As Integer
        Get
            Dim ReturnValue As Integer
            If Bootstrapper.IsDesignMode Then
                ReturnValue = 1
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.IssueNo
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Integer)("IssueNo")
            Else
                ReturnValue = 0
            End If
            Return ReturnValue
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.IssueNo
                ' Only IssueNo itself is notified. IssueNo_Visible reads the value but is not
                ' refreshed here.
                If ChangePropertyValue(Of Integer)(ItemModel.IssueNo, value, "IssueNo") Then
                    RaisePropertyChanged("IssueNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Integer)("IssueNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueNo_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueNo", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueNo_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero is the getter's no-source result, so in View mode an unloaded issue
                        ' hides its number. A stored number of 0 would be hidden the same way.
                        If IssueNo = 0 Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property IssueNo_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueNo")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueNo_ToolTip", "Enter Issue No")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column. It is handled like IssueArea, with a fallback to the type default.
    ''' </summary>
    <VSEditor("tblIssue", "IssueSeverity")>
    Public Property IssueSeverity As Guid
        Get
            Dim ReturnValue As Guid
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.IssueSeverity
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ReturnValue = Me.LKIssueViewModel.GetValue(Of Guid)("IssueSeverity")
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueSeverity
                ' A change refreshes the value and the severity lookup property. There is no
                ' _Visible notification, because visibility does not depend on the value.
                If ChangePropertyValue(Of Guid)(ItemModel.IssueSeverity, value, "IssueSeverity") Then
                    RaisePropertyChanged("IssueSeverity")
                    RaisePropertyChanged("IssueSeverity_IssueSeverityLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("IssueSeverity", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverity_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("IssueSeverity", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property IssueSeverity_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("IssueSeverity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, otherwise the "IssueSeverity_ToolTip" language string with its English
    ''' default.
    ''' </summary>
    Public ReadOnly Property IssueSeverity_ToolTip As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("IssueSeverity")
            If ReturnValue = "" Then
                ReturnValue = XperiosLanguage.GetLanguageString("IssueSeverity_ToolTip", "Enter Issue Severity")
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

End Class
