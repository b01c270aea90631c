' Exposes each column of a request-connection record as bindable properties, each with companion
' label, visibility and tooltip properties, and for some fields a formatted text or a checkbox
' property. Getters read from ItemModel when one is set, otherwise from the
' LKRequestConnectionViewModel lookup row by column name. Design mode is checked before either
' source. Setters write only into ItemModel through ChangePropertyValue, then raise notifications
' for the property and the properties derived from it. They then flag the model, this view model
' and, while attached, the parent collection as modified, and finally report the old value through
' PropertyModified. Label, visibility and tooltip getters ask user-code hooks first and fall back
' to localized defaults or view-mode rules, while the _IsChecked properties turn a checkbox into
' clearing a nullable Guid or picking the first available lookup entry.
Option Strict On
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModel

#Region "Properties List"

#Region "RelationshipType"
    ''' <summary>
    ''' Checkbox view of the optional relationship type: it reads True exactly when RelationshipType
    ''' has a value, so its state is derived from that property and never stored on its own.
    ''' </summary>
    Public Property RelationshipType_IsChecked As Boolean
        Get
            Return RelationshipType.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the state the checkbox had,
            ' including when the set is refused in the branch below.
            Dim oldValue As Boolean = RelationshipType.HasValue
            If Not value Then
                ' Unchecking clears the value through the RelationshipType setter, which carries
                ' the model change tracking and its own notifications.
                RelationshipType = Nothing
            ElseIf AvailableRelationshipTypeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & RelationshipType_Label, "No 'Relationship Types' found. Please close this form and define at least one 'Relationship Type' in order to select this option")
            Else
                ' Checking picks the first available entry; with three relationship types loaded,
                ' index 0 is selected. Assigning the lookup entry is what gives RelationshipType a
                ' value, so the getter above reads True afterwards.
                RelationshipType_RelationshipTypeLK = AvailableRelationshipTypeLK(0)
                RaisePropertyChanged("RelationshipType_RelationshipTypeLK")
            End If
            ' Raised in every branch, including the refused one, so bindings re-read both the
            ' checkbox and the visibility that depends on HasValue.
            RaisePropertyChanged("RelationshipType_IsChecked")
            RaisePropertyChanged("RelationshipType_Visible")
            ' Reported with the state captured before the change, also when the empty-list branch
            ' left nothing altered.
            Me.PropertyModified(Of Boolean)("RelationshipType_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides first through Hide or Show. When it returns Notspecified and ViewMode
    ''' converts to 0, the field is shown only if it holds a value. In any other view mode it is
    ''' shown. An enum value not matched here yields False. The same rule repeats for the fields
    ''' below, each with its own emptiness test.
    ''' </summary>
    Public ReadOnly Property RelationshipType_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is compared as an integer, so this branch depends on the numeric
                    ' value of its enumeration member, not on its name.
                    If CInt(ViewMode) = 0 Then
                        If Not RelationshipType.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from user code first. VB's = treats Nothing as equal to "", so a Nothing
    ''' result also falls through to the localized string keyed by the property name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property RelationshipType_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RelationshipType")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("RelationshipType_ToolTip", "Enter Relationship Type")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "RequestConnectionID"
    ''' <summary>
    ''' The attribute names the table and column for the editor; this record key is a non-nullable
    ''' Guid.
    ''' </summary>
    <VSEditor("tblRequestConnection", "RequestConnectionID")>
    Public Property RequestConnectionID As Guid
        Get
            Dim retVal As Guid
            ' Design mode is tested first, so neither ItemModel nor the lookup view model is read
            ' while a designer renders the view.
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.RequestConnectionID
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing assigned to a Guid yields its default value, so this getter never
                ' returns a null.
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid)
            ' Setting without an ItemModel does nothing; the lookup row is only ever read in this
            ' class.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.RequestConnectionID
                ' ChangePropertyValue receives the model field by reference and returns whether it
                ' reported a change; the notification is raised only on True.
                If ChangePropertyValue(Of Guid)(ItemModel.RequestConnectionID, value, "RequestConnectionID") Then
                    RaisePropertyChanged("RequestConnectionID")
                End If
                ' These steps run on every call that reaches here, whether or not
                ' ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()
                ' ParentCollection is read only while Attached is True, so a detached item never
                ' touches it.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("RequestConnectionID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills retVal and returns True when user code supplies a label. Otherwise the
    ''' localized string for the column name is used, with the English caption passed alongside the
    ''' key.
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("RequestConnectionID", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the optional fields, the key has no emptiness test, so Notspecified shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("RequestConnectionID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    retVal = True
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequestConnectionID")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("RequestConnectionID_ToolTip", "Enter Request Connection ID")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "RequestConnectionStatus"
    ''' <summary>
    ''' MaxLength:=1 limits the status to a single character in the editor.
    ''' </summary>
    <VSEditor("tblRequestConnection", "RequestConnectionStatus", MaxLength:=1)>
    Public Property RequestConnectionStatus As String
        Get
            Dim retVal As String
            If Bootstrapper.IsDesignMode Then
                retVal = "(RequestConnectionStatus Value)"
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.RequestConnectionStatus
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                ' The lookup row is read by the column name "RequestConnectionStatus" and may
                ' return Nothing like the final branch.
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of String)("RequestConnectionStatus")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the status cannot be set to Nothing through this
            ' setter; an empty string still goes through ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.RequestConnectionStatus
                If ChangePropertyValue(Of String)(ItemModel.RequestConnectionStatus, value, "RequestConnectionStatus") Then
                    RaisePropertyChanged("RequestConnectionStatus")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("RequestConnectionStatus", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConnectionStatus_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("RequestConnectionStatus", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("RequestConnectionStatus", "Request Connection Status")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RequestConnectionStatus_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("RequestConnectionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' Nothing and "" both count as empty under VB string equality, so a
                        ' missing status hides the field in view mode 0.
                        If RequestConnectionStatus = "" Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RequestConnectionStatus_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequestConnectionStatus")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("RequestConnectionStatus_ToolTip", "Enter Request Connection Status")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "RequestDateTime"
    ''' <summary>
    ''' User code may supply the display text. Otherwise the date is rendered as a two-digit day,
    ''' the abbreviated month name and a two-digit year, with the month name taken from the current
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("RequestDateTime", retVal) Then
                retVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDateTime)
            End If
            Return retVal
        End Get
    End Property

    <VSEditor("tblRequestConnection", "RequestDateTime")>
    Public Property RequestDateTime As DateTime
        Get
            Dim retVal As DateTime
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal according to the current culture's rules.
                retVal = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.RequestDateTime
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of DateTime)("RequestDateTime")
            Else
                ' DateTime.MinValue stands for no date, and RequestDateTime_Visible treats it as
                ' empty.
                retVal = DateTime.MinValue
            End If
            Return retVal
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.RequestDateTime
                If ChangePropertyValue(Of DateTime)(ItemModel.RequestDateTime, value, "RequestDateTime") Then
                    ' RequestDateTime_Formatted is computed from this value, so its notification
                    ' is raised alongside; without it, a bound display would keep the old text.
                    RaisePropertyChanged("RequestDateTime")
                    RaisePropertyChanged("RequestDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime)("RequestDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestDateTime_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("RequestDateTime", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RequestDateTime_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("RequestDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' With no model and no lookup row the getter yields MinValue, so in view
                        ' mode 0 the date is hidden. Any other date shows it.
                        If RequestDateTime = DateTime.MinValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RequestDateTime_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("RequestDateTime")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("RequestDateTime_ToolTip", "Enter Request Date Time")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "ResourceGroup"
    ''' <summary>
    ''' Optional link to a resource group; Nothing means none is selected, which also drives
    ''' ResourceGroup_IsChecked.
    ''' </summary>
    <VSEditor("tblRequestConnection", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches keep a missing group as Nothing, so callers can rely on HasValue
                ' alone.
                If ItemModel.ResourceGroup.HasValue Then
                    retVal = ItemModel.ResourceGroup
                Else
                    retVal = Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                ' The lookup row is read as a nullable Guid, so a missing value there also comes
                ' back as Nothing.
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("ResourceGroup")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceGroup
                If ChangePropertyValue(Of Guid?)(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    ' Visibility in view mode 0 and the lookup selection both follow this value,
                    ' so both are notified together and only when it actually changed.
                    RaisePropertyChanged("ResourceGroup_Visible")
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ResourceGroup", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same checkbox behaviour as RelationshipType_IsChecked, applied to ResourceGroup and its
    ''' AvailableResourceGroupLK list.
    ''' </summary>
    Public Property ResourceGroup_IsChecked As Boolean
        Get
            Return ResourceGroup.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ResourceGroup.HasValue
            If Not value Then
                ' Runs through the ResourceGroup setter, which raises
                ' ResourceGroup_ResourceGroupLK and handles modification tracking.
                ResourceGroup = Nothing
            ElseIf AvailableResourceGroupLK.Count = 0 Then
                ' The message title is built from ResourceGroup_Label, so a user-defined label
                ' also changes this title.
                BaseViewModel.DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
            Else
                ' The first entry of AvailableResourceGroupLK is chosen; the user can pick another
                ' one afterwards through the lookup.
                ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
            End If
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            Me.PropertyModified(Of Boolean)("ResourceGroup_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' In view mode 0 an unset group hides the field, so unchecking
                        ' ResourceGroup_IsChecked also hides the field there.
                        If Not ResourceGroup.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ResourceGroup")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "ResourceType"
    ''' <summary>
    ''' Optional resource type link; it uses the same getter fallbacks and setter steps as
    ''' ResourceGroup.
    ''' </summary>
    <VSEditor("tblRequestConnection", "ResourceType")>
    Public Property ResourceType As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResourceType.HasValue Then
                    retVal = ItemModel.ResourceType
                Else
                    retVal = Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                ' Read from the lookup row under its own column name when no item model is set.
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("ResourceType")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceType
                ' The three notifications fire only on an actual change, which keeps visibility
                ' and the lookup selection in step with the id.
                If ChangePropertyValue(Of Guid?)(ItemModel.ResourceType, value, "ResourceType") Then
                    RaisePropertyChanged("ResourceType")
                    RaisePropertyChanged("ResourceType_Visible")
                    RaisePropertyChanged("ResourceType_ResourceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ResourceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ResourceType", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox over ResourceType. Checking it with an empty AvailableResourceTypeLK only shows a
    ''' message, and the box reads False again.
    ''' </summary>
    Public Property ResourceType_IsChecked As Boolean
        Get
            Return ResourceType.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ResourceType.HasValue
            If Not value Then
                ResourceType = Nothing
            ElseIf AvailableResourceTypeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ResourceType_Label, "No 'Resource Types' found. Please close this form and define at least one 'Resource Type' in order to select this option")
            Else
                ' Assigning the lookup entry is what gives ResourceType its value, after which the
                ' getter above returns True.
                ResourceType_ResourceTypeLK = AvailableResourceTypeLK(0)
                RaisePropertyChanged("ResourceType_ResourceTypeLK")
            End If
            RaisePropertyChanged("ResourceType_IsChecked")
            RaisePropertyChanged("ResourceType_Visible")
            Me.PropertyModified(Of Boolean)("ResourceType_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' An unset type hides the field in view mode 0; any other view mode shows
                        ' it regardless.
                        If Not ResourceType.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ResourceType")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "SchoolID"
    ''' <summary>
    ''' Optional school link; it follows the same pattern as ResourceGroup.
    ''' </summary>
    <VSEditor("tblRequestConnection", "SchoolID")>
    Public Property SchoolID As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SchoolID.HasValue Then
                    retVal = ItemModel.SchoolID
                Else
                    retVal = Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("SchoolID")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.SchoolID
                If ChangePropertyValue(Of Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_Visible")
                    ' The lookup property is notified so a bound school selector re-reads its
                    ' selection after the id changes.
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("SchoolID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("SchoolID", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other checkboxes here, setting True assigns nothing, so SchoolID_IsChecked keeps
    ''' reading False until SchoolID gets a value some other way. Only unchecking changes data.
    ''' </summary>
    Public Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = SchoolID.HasValue
            ' Clearing runs through the SchoolID setter, so the model and the parent collection
            ' are marked modified.
            If Not value Then
                SchoolID = Nothing
            End If
            ' Raised even when nothing changed, so a checkbox ticked without a school re-reads its
            ' derived False state.
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            Me.PropertyModified(Of Boolean)("SchoolID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        If Not SchoolID.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SchoolID")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "SchoolYearOffset"
    ''' <summary>
    ''' Integer column whose empty value is 0; the getter also returns 0 when neither a model nor a
    ''' lookup row exists.
    ''' </summary>
    <VSEditor("tblRequestConnection", "SchoolYearOffset")>
    Public Property SchoolYearOffset As Integer
        Get
            Dim retVal As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-zero value, so the field counts as filled for the
                ' view-mode-0 visibility test.
                retVal = 1
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.SchoolYearOffset
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Integer)("SchoolYearOffset")
            Else
                retVal = 0
            End If
            Return retVal
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.SchoolYearOffset
                If ChangePropertyValue(Of Integer)(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then
                    RaisePropertyChanged("SchoolYearOffset")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("SchoolYearOffset", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("SchoolYearOffset", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' Only exactly 0 hides the field in view mode 0; positive and negative
                        ' offsets both show it.
                        If SchoolYearOffset = 0 Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SchoolYearOffset")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SchoolYearOffset_ToolTip", "Enter School Year Offset")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "SEND"
    ''' <summary>
    ''' Boolean column; the getter returns False in design mode and when neither source exists.
    ''' </summary>
    <VSEditor("tblRequestConnection", "SEND")>
    Public Property SEND As Boolean
        Get
            Dim retVal As Boolean
            If Bootstrapper.IsDesignMode Then
                retVal = False
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.SEND
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Boolean)("SEND")
            Else
                retVal = False
            End If
            Return retVal
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SEND
                If ChangePropertyValue(Of Boolean)(ItemModel.SEND, value, "SEND") Then
                    RaisePropertyChanged("SEND")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("SEND", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SEND_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("SEND", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state in this rule, so Notspecified shows the field whatever its
    ''' value.
    ''' </summary>
    Public ReadOnly Property SEND_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    retVal = True
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SEND_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SEND")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SEND_ToolTip", "Enter SEND")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "SpecialAccess"
    ''' <summary>
    ''' MaxLength:=10000 bounds the text the editor accepts for this column.
    ''' </summary>
    <VSEditor("tblRequestConnection", "SpecialAccess", MaxLength:=10000)>
    Public Property SpecialAccess As String
        Get
            Dim retVal As String
            If Bootstrapper.IsDesignMode Then
                retVal = "(SpecialAccess Value)"
            ElseIf ItemModel IsNot Nothing Then
                retVal = ItemModel.SpecialAccess
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of String)("SpecialAccess")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As String)
            ' As with RequestConnectionStatus, Nothing is ignored; assigning "" is the way to
            ' empty the text through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SpecialAccess
                If ChangePropertyValue(Of String)(ItemModel.SpecialAccess, value, "SpecialAccess") Then
                    RaisePropertyChanged("SpecialAccess")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("SpecialAccess", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SpecialAccess_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("SpecialAccess", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("SpecialAccess", "Special Access")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SpecialAccess_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("SpecialAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(ViewMode) = 0 Then
                        ' Empty or Nothing text hides the field in view mode 0, following VB
                        ' string equality.
                        If SpecialAccess = "" Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SpecialAccess_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("SpecialAccess")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("SpecialAccess_ToolTip", "Enter Special Access")
            End If
            Return retVal
        End Get
    End Property
#End Region

#Region "TeacherID"
    ''' <summary>
    ''' Optional teacher link; the getter uses the same design-mode, model and lookup fallbacks as
    ''' the other nullable Guid fields.
    ''' </summary>
    <VSEditor("tblRequestConnection", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TeacherID.HasValue Then
                    retVal = ItemModel.TeacherID
                Else
                    retVal = Nothing
                End If
            ElseIf Me.LKRequestConnectionViewModel IsNot Nothing Then
                retVal = Me.LKRequestConnectionViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.TeacherID
                ' On an actual change the setter also notifies TeacherID_Visible and
                ' TeacherID_TeacherIDLK, since both are derived from this id.
                If ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached, as in every
                ' setter here.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("TeacherID", oldValue, True)
            End If
        End Set
    End Property
#End Region

#End Region

End Class
