' Wraps one row of a contact dashboard summary as a bindable list item. The row holds an
' association contact together with its diary and venue fields, and it sits inside a parent
' collection. Each data property reads and writes the typed ItemModel kept in the base class, and
' it raises a change notification only when ChangePropertyValue reports a new value. Each value
' has Label, Visible and ToolTip companions, and the date values also have a Formatted companion.
' These companions ask user-level hooks from the base class first, then fall back to language
' strings or fixed rules. In design mode the getters return fixed placeholders, and the item is
' never linked to a parent collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Zendevio.Models.Enums.TortenixZendevioEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Dynamic
Imports Zendevio.ViewModels
Imports Tortenix.Core

''' <summary>
''' The base class supplies ItemModelBase, ParentListCollection, ViewMode and the User* hook methods
''' that every companion property below consults.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_AssociationContactViewModel
    Inherits ListItemBaseViewModel

    ' ViewModel Constructor
    Public Sub New(ByVal ParentCollection As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection, ByVal Attach As Boolean)
        'Set up ParentCollection and add to List
        If Not Bootstrapper.IsDesignMode Then
            ' The parent has to be stored before the Attach branch, because Me.ParentCollection
            ' reads it back from ParentListCollection. In design mode it is not assigned here at
            ' all.
            MyBase.ParentListCollection = ParentCollection
            ' Records whether the item was added to the collection's list, separately from the
            ' parent link, so a detached item can still reach its parent.
            MyBase.Attached = Attach
            ' When Attach is True, ParentCollection must not be Nothing, because VmList is read
            ' from it. When Attach is False, the item keeps its parent link but is not added to
            ' VmList.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        'Set Custom Properties
        ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_AssociationContacts"
        ' Runs last, after the parent link and ItemTypeDsc are set, so base initialisation sees
        ' both.
        InitialiseViewModel()
    End Sub

    'Parent Collection
    Public Shadows ReadOnly Property ParentCollection As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection
        Get
            ' CType on a reference throws InvalidCastException if the base holds a different
            ' collection type. A Nothing base value converts to Nothing, which the parent
            ' accessors at the end check for.
            Return CType(MyBase.ParentListCollection, Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection)
        End Get
    End Property

    'Item Model
    Public Shadows Property ItemModel As Contact_SelectDashBoardSummaryByContact_AssociationContactModel
        Get
            ' Every data property goes through this cast, so each one falls back to its default
            ' when no model has been assigned yet.
            Return CType(MyBase.ItemModelBase, Contact_SelectDashBoardSummaryByContact_AssociationContactModel)
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_AssociationContactModel)
            ' Writes into the shared base slot, so the base class and this typed property always
            ' refer to the same model object.
            MyBase.ItemModelBase = value
        End Set
    End Property


    '' Database Enabled Model Properties ''

    ' ActivityPlanDsc
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' In design mode the getter returns readable placeholder text so a designer surface
            ' has something to display. The other string getters follow the same pattern.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.ActivityPlanDsc
            End If
            ' Reached only when there is no model. For a String this is Nothing, and the `= ""`
            ' test in ActivityPlanDsc_Visible treats Nothing as empty.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so a binding can set an empty string but can never clear
            ' the model value to null.
            If value IsNot Nothing Then
                ' Notification fires only when ChangePropertyValue reports that the model value
                ' actually changed, so assigning the same text twice raises no event.
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' If the user hook reports success, its label is used. Otherwise the language lookup
            ' is keyed by the property name, with the English caption as the fallback text.
            If Not UserGetLabelDsc("ActivityPlanDsc", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' Only the three enum outcomes below are handled. Any other result falls through to
            ' False and hides the field.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    ' Under HiddenIfViewNull the field is hidden only in Add mode and only when it
                    ' is empty. For example, in Add mode with ActivityPlanDsc Nothing, VB
                    ' evaluates Nothing = "" as True and the property returns False. In Edit or
                    ' any other mode it returns True regardless of the value.
                    If ViewMode = ViewModeEnum.Add Then
                        If ActivityPlanDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            ' The tooltip text comes only from the user hook, keyed by the property name, and is
            ' returned unchanged.
            Dim strToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' AssociationContact
    <VSEditor("tblContact", "AssociationContact")>
    Public Property AssociationContact As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' For Guid properties the model value is returned as is, with no null handling,
                ' because Guid is a value type.
                If ItemModel IsNot Nothing Then Return ItemModel.AssociationContact
            End If
            ' For a Guid, Return Nothing yields the type's default value rather than null, so a
            ' caller cannot tell a missing model from a stored default value.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Unlike the string setters, this setter has no null guard, so every Guid value,
            ' including the default, is passed to ChangePropertyValue.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.AssociationContact, value, "AssociationContact") Then RaisePropertyChanged("AssociationContact")
        End Set
    End Property
    Public ReadOnly Property AssociationContact_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("AssociationContact", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("AssociationContact", "Association Contact")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property AssociationContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssociationContact")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    ' This ViewMode selection has no cases, so under HiddenIfViewNull this field
                    ' is shown in every mode, including Add.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property AssociationContact_ToolTip As String
        Get
            ' Looks up the tooltip under the ContactID key, so this field shows the same
            ' user-defined tooltip text as ContactID.
            Dim strToolTip As String = UserDefinedToolTip("ContactID")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' ContactID
    <VSEditor("", "ContactID")>
    Public Property ContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns Nothing explicitly for an unset nullable model value, which keeps
                    ' the Is Nothing test in ContactID_Visible meaningful.
                    If ItemModel.ContactID Is Nothing Then Return Nothing
                    Return ItemModel.ContactID
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' No null guard here, so assigning Nothing clears ContactID in the model, unlike the
            ' string properties.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then RaisePropertyChanged("ContactID")
        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' In Add mode an unset ContactID hides the field. A set value, or any
                        ' other mode, shows it.
                        If ContactID Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property ContactID_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ContactID")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' CustomerDisputed
    <VSEditor("tblDiary", "CustomerDisputed")>
    Public Property CustomerDisputed As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returns a fixed placeholder date so designers can render both the value and its
                ' formatted column.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.CustomerDisputed Is Nothing Then Return Nothing
                    Return ItemModel.CustomerDisputed
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Both notifications are raised because CustomerDisputed_Formatted is computed from
            ' this value and has no setter of its own that could announce the change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.CustomerDisputed, value, "CustomerDisputed") Then
                RaisePropertyChanged("CustomerDisputed")
                RaisePropertyChanged("CustomerDisputed_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerDisputed_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerDisputed", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property CustomerDisputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputed")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' Nullable dates use Is Nothing rather than an empty-string test, so only
                        ' an unset date hides the field in Add mode.
                        If CustomerDisputed Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property CustomerDisputed_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("CustomerDisputed")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property
    Public ReadOnly Property CustomerDisputed_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' The user hook may supply the text itself. Otherwise a non-null date is formatted as
            ' a two-digit day, the month abbreviation and a two-digit year, and a null date leaves
            ' an empty string.
            If Not UserGetFormattedValue("CustomerDisputed", strFormatted) Then
                ' Passing CurrentUICulture makes the month abbreviation follow the user's
                ' interface language rather than the thread's formatting culture.
                If CustomerDisputed IsNot Nothing Then strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerDisputed)
            End If
            Return strFormatted
        End Get
    End Property

    ' CustomerDisputedReason
    <VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
    Public Property CustomerDisputedReason As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerDisputedReason Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.CustomerDisputedReason
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' The same null guard as the other string setters, so this reason can be blanked with
            ' an empty string but never set to Nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.CustomerDisputedReason, value, "CustomerDisputedReason") Then RaisePropertyChanged("CustomerDisputedReason")
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerDisputedReason_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerDisputedReason", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property CustomerDisputedReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputedReason")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' An empty or Nothing reason hides the field only when adding. Existing
                        ' rows show it even when it is blank.
                        If CustomerDisputedReason = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property CustomerDisputedReason_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("CustomerDisputedReason")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' Email
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.Email
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                ' Writes through to ItemModel.Email, and the change is announced only when
                ' ChangePropertyValue reports a change.
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.Email, value, "Email") Then RaisePropertyChanged("Email")
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Email", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' In Add mode a Nothing or empty Email hides the field. In other modes the
                        ' field shows even when it is blank.
                        If Email = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property Email_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Email")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' FirstName
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.FirstName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                ' First name follows the string pattern: a Nothing value is ignored, and any other
                ' value is passed on to ChangePropertyValue.
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' Hides an empty first name only while adding, using the same VB
                        ' Nothing-equals-empty comparison.
                        If FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property FirstName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("FirstName")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' LastName
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.LastName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                ' Last name follows the same string setter rules as FirstName, so a binding cannot
                ' clear it to Nothing.
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        If LastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property LastName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("LastName")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' StartDateTime
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns Nothing for an unset start time, so StartDateTime_Visible and
                    ' StartDateTime_Formatted can both treat it as absent.
                    If ItemModel.StartDateTime Is Nothing Then Return Nothing
                    Return ItemModel.StartDateTime
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' Raises the formatted notification as well, so bound formatted text refreshes
            ' whenever the start time changes.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                RaisePropertyChanged("StartDateTime")
                RaisePropertyChanged("StartDateTime_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("StartDateTime", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' In Add mode an unset start time hides the field. An existing row shows
                        ' it even when it is unset.
                        If StartDateTime Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("StartDateTime")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("StartDateTime", strFormatted) Then
                ' Only the date part appears in this text, because the format string has no hour
                ' or minute components, so two start times on the same day format identically.
                If StartDateTime IsNot Nothing Then strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return strFormatted
        End Get
    End Property

    ' TeacherDiaryID
    <VSEditor("tblDiary", "TeacherDiaryID")>
    Public Property TeacherDiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.TeacherDiaryID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.TeacherDiaryID, value, "TeacherDiaryID") Then RaisePropertyChanged("TeacherDiaryID")
        End Set
    End Property
    Public ReadOnly Property TeacherDiaryID_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("TeacherDiaryID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("TeacherDiaryID", "Teacher Diary ID")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherDiaryID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    ' This ViewMode selection has no cases, so TeacherDiaryID is visible in every
                    ' mode under HiddenIfViewNull.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TeacherDiaryID_ToolTip As String
        Get
            ' Uses the shared DiaryID tooltip key, the same key VenueDiaryID_ToolTip uses, so both
            ' fields show the same user-defined text.
            Dim strToolTip As String = UserDefinedToolTip("DiaryID")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' VenueDiaryID
    <VSEditor("tblDiary", "VenueDiaryID")>
    Public Property VenueDiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.VenueDiaryID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Like the other Guid setters there is no null guard, and a notification is raised
            ' only when ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.VenueDiaryID, value, "VenueDiaryID") Then RaisePropertyChanged("VenueDiaryID")
        End Set
    End Property
    Public ReadOnly Property VenueDiaryID_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("VenueDiaryID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("VenueDiaryID", "Venue Diary ID")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VenueDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueDiaryID")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    ' This ViewMode selection has no cases, so VenueDiaryID is always visible
                    ' under HiddenIfViewNull.
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property VenueDiaryID_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DiaryID")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    ' VenueName
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public Property VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder text here differs from the property name, unlike the
                ' other string getters, so it is the text a designer will show for VenueName.
                Return "(ContactName Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.VenueName
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing AndAlso ChangePropertyValue(ItemModel.VenueName, value, "VenueName") Then RaisePropertyChanged("VenueName")
            End If
        End Set
    End Property
    Public ReadOnly Property VenueName_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("VenueName", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case CheckVisibilityEnum.AlwaysHidden : Return False
                Case CheckVisibilityEnum.AlwaysShow : Return True
                Case CheckVisibilityEnum.HiddenIfViewNull
                    If ViewMode = ViewModeEnum.Add Then
                        ' In Add mode a Nothing or empty venue name hides the field.
                        If VenueName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property VenueName_ToolTip As String
        Get
            ' Looks up the tooltip under the ContactName key rather than VenueName, so that key
            ' decides the text shown here.
            Dim strToolTip As String = UserDefinedToolTip("ContactName")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property


    '' Parent Editable ViewModel Access ''
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when the item has no parent collection, for example in design mode.
            ' Otherwise it delegates to the collection, so this item holds no direct reference to
            ' its editable owner.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Follows the same delegation as ParentUpdateableViewModel: the container view model
            ' is reached only through the parent collection, and the result is Nothing when there
            ' is no parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

End Class
