' Presents a user record for data binding. Each field property reads from the loaded ItemModel,
' falls back to the lookup view model when no item is loaded, and writes back only through
' ItemModel with change tracking. Matching _Label, _Visible and _ToolTip properties ask user-code
' hooks first and fall back to language defaults. The parameterised constructor sets the root and
' parent, can build a ContactViewModel, then creates the user-right collection and initialises.
' Names, abbreviations, communication tools and the invite button all read through that
' ContactViewModel. Activity and diary collections are not held here; they are taken from the root
' view model when it implements IActivityServiceViewModel.
#Region "Imports"
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Client.XperiosClient
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Runtime.CompilerServices


#End Region

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel, IActivityClientViewModel
#Region "Private Attributes"



    Private UserRightsLoaded As Boolean = False


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Getter order: design mode returns a placeholder, then a loaded ItemModel, then the lookup
    ''' view model's "Theme" column, else Nothing. The setter ignores Nothing and does nothing
    ''' without an ItemModel, so an instance that only has a lookup cannot be edited through it.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public Property Theme As String
        Get
            If IsDesignMode Then
                Return "(Theme Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Theme
                Else
                    If Me.LKUserViewModel IsNot Nothing Then
                        Return Me.LKUserViewModel.GetValue(Of String)("Theme")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then 'applies to combo and radio (not compulsory) only
                If ItemModel IsNot Nothing Then
                    ' oldval is read before ChangePropertyValue overwrites ItemModel.Theme, so
                    ' PropertyModified receives the prior value. PropertyModified runs after every
                    ' non-null assignment, even when ChangePropertyValue reports no change.
                    Dim oldval As String = ItemModel.Theme
                    If Me.ChangePropertyValue(ItemModel.Theme, value, "Theme") Then
                        Me.RaisePropertyChanged("Theme")
                    End If
                    Me.PropertyModified("Theme", oldval, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Theme_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc gets first say and fills LabelDsc when it returns True. Only on
            ' False is the language string for key "Theme" used, with "Theme" as its default text.
            If Not Me.UserGetLabelDsc("Theme", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Theme_Visible As Boolean
        Get

            ' A user-code verdict of Show or Hide overrides everything. Only Notspecified applies
            ' the view-mode rule, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        ' In VB a Nothing string equals "", so in detail view the field hides both
                        ' when Theme is empty and when it is Nothing. In every other view mode it
                        ' shows.
                        If Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Theme_ToolTip As String
        Get
            Dim OutputToolTip As String = UserDefinedToolTip("Theme")

            ' VB string comparison treats Nothing as "", so a user tooltip of Nothing also falls
            ' back to the language string.
            If OutputToolTip = "" Then
                OutputToolTip = XperiosLanguage.GetLanguageString("Theme_ToolTip", "Enter Theme")
            End If

            Return OutputToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order as Theme. In this Integer getter, Return Nothing yields 0. Unlike Theme, the
    ''' setter accepts every value, including 0.
    ''' </summary>
    <VSEditor("tblUser", "TimeslotInterval")>
    Public Property TimeslotInterval As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TimeslotInterval
                Else
                    If Me.LKUserViewModel IsNot Nothing Then
                        Return Me.LKUserViewModel.GetValue(Of Integer)("TimeslotInterval")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldval As Integer = ItemModel.TimeslotInterval
                If Me.ChangePropertyValue(ItemModel.TimeslotInterval, value, "TimeslotInterval") Then
                    Me.RaisePropertyChanged("TimeslotInterval")
                End If
                Me.PropertyModified("TimeslotInterval", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TimeslotInterval_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("TimeslotInterval", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TimeslotInterval", "Timeslot Interval")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TimeslotInterval_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TimeslotInterval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        ' Nothing compared with an Integer is 0, so a TimeslotInterval of 0 counts
                        ' as empty and hides the field in detail view. A value such as 15 shows
                        ' it.
                        If TimeslotInterval = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TimeslotInterval_ToolTip As String
        Get
            Dim OutputToolTip As String = UserDefinedToolTip("TimeslotInterval")

            If OutputToolTip = "" Then
                OutputToolTip = XperiosLanguage.GetLanguageString("TimeslotInterval_ToolTip", "Enter Timeslot Interval")
            End If

            Return OutputToolTip
        End Get
    End Property

    ''' <summary>
    ''' The lookup fallback reads the column "ID", not "UserID", and Return Nothing gives the
    ''' default Guid for this value type. A real change also raises UserID_UserIDLK, so bindings on
    ''' the linked lookup refresh along with the ID.
    ''' </summary>
    <VSEditor("tblUser", "UserID")>
    Public Property UserID As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UserID
                Else
                    If Me.LKUserViewModel IsNot Nothing Then
                        Return Me.LKUserViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldval As Guid = ItemModel.UserID
                If Me.ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                    Me.RaisePropertyChanged("UserID")
                    Me.RaisePropertyChanged("UserID_UserIDLK")
                End If
                Me.PropertyModified("UserID", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("UserID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Both Notspecified branches return True, so UserID shows in every view mode
                ' unless user code returns Hide.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim OutputToolTip As String = UserDefinedToolTip("UserID")

            If OutputToolTip = "" Then
                OutputToolTip = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If

            Return OutputToolTip
        End Get
    End Property

    ''' <summary>
    ''' The lookup fallback reads "WindowMode". With neither an ItemModel nor a lookup, Return
    ''' Nothing gives False.
    ''' </summary>
    <VSEditor("tblUser", "WindowMode")>
    Public Property WindowMode As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.WindowMode
                Else
                    If Me.LKUserViewModel IsNot Nothing Then
                        Return Me.LKUserViewModel.GetValue(Of Boolean)("WindowMode")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldval As Boolean = ItemModel.WindowMode
                If Me.ChangePropertyValue(ItemModel.WindowMode, value, "WindowMode") Then
                    Me.RaisePropertyChanged("WindowMode")
                End If
                Me.PropertyModified("WindowMode", oldval, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WindowMode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("WindowMode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("WindowMode", "Window Mode")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property WindowMode_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("WindowMode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' As with UserID, both branches show the field, so only user code can hide
                ' WindowMode.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property WindowMode_ToolTip As String
        Get
            Dim OutputToolTip As String = UserDefinedToolTip("WindowMode")

            If OutputToolTip = "" Then
                OutputToolTip = XperiosLanguage.GetLanguageString("WindowMode_ToolTip", "Enter Window Mode")
            End If

            Return OutputToolTip
        End Get
    End Property

    Public Property ContactViewModel As ContactViewModel
        Get
            Return Me._ContactViewModel
        End Get
        Set(ByVal value As ContactViewModel)
            Me._ContactViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' GetAbbrv gets first say. When it gives "", the abbreviation comes from the lookup view
    ''' model, or, with no lookup attached, from DisplayName through CoreFunctions.GetAbbreviation,
    ''' so it follows the name chain below.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"

            Else
                Dim _Abbrv As String = Me.GetAbbrv
                If _Abbrv = "" Then
                    'if LK viewmodel not available then generate abbrv dsc from displayname
                    If Me.LKViewModel Is Nothing Then
                        _Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        _Abbrv = Me.LKViewModel.AbbrvDsc
                    End If

                End If
                Return _Abbrv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolution order is GetDisplayName (the contact's first and last names), then the lookup's
    ''' DisplayName, then the contact's ContactName, then "Adding New Record" for an item flagged
    ''' IsAdded, else "". GetDisplayName and the branch with no lookup both read ContactViewModel,
    ''' so the instance needs one. The constructor creates it only when IncludeContact is True.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _DisplayName As String = GetDisplayName()
            If _DisplayName = "" Then
                'if LK viewmodel not available then generate displayname from data
                If Me.LKViewModel Is Nothing Then
                    _DisplayName = Me.ContactViewModel.ContactName
                    ' ContactName may be Nothing; normalising it to "" keeps the following
                    ' comparison and the returned value a plain empty string.
                    If _DisplayName Is Nothing Then
                        _DisplayName = ""
                    End If
                    If _DisplayName = "" Then
                        If Not Me.ItemModel Is Nothing Then
                            If Me.ItemModel.IsAdded Then
                                _DisplayName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    _DisplayName = Me.LKViewModel.DisplayName
                End If

            End If
            Return _DisplayName
        End Get
    End Property

    Public Property UserRightViewModelCollection As UserRightViewModelCollection
        Get
            Return Me._UserRightViewModelCollection
        End Get
        Set(ByVal value As UserRightViewModelCollection)
            Me._UserRightViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the collection's CurrentListViewModel, so the collection must exist, and
    ''' only DefineDependantViewModels creates it. An empty name goes to ChangePropertyValue, and
    ''' the CurrentUserRightViewModel notification is raised here only when the selection actually
    ''' changed.
    ''' </summary>
    Public Property CurrentUserRightViewModel As UserRightViewModel
        Get
            Return Me.UserRightViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As UserRightViewModel)
            If Me.ChangePropertyValue(Me.UserRightViewModelCollection.CurrentListViewModel, value, "") Then
                Me.RaisePropertyChanged("CurrentUserRightViewModel")
            End If
        End Set
    End Property

    Public Property IncludeContact As Boolean
        Get
            Return Me._IncludeContact
        End Get
        Set(ByVal value As Boolean)
            Me._IncludeContact = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel as the user-specific lookup type. The field getters above read
    ''' their fallback values through it by column name.
    ''' </summary>
    Public ReadOnly Property LKUserViewModel As LKUserViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Filled only through SetParentExtractViewModel, which stores whatever extract view model the
    ''' caller passes.
    ''' </summary>
    Private Property ParentExtractViewModel As UserViewModel
        Get
            Return Me._ParentExtractViewModel
        End Get
        Set(ByVal value As UserViewModel)
            Me._ParentExtractViewModel = value
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Order matters. Root, parent and the ComplexViewModel flag are set first because the
    ''' ContactViewModel and the user-right collection are built from RootViewModel.
    ''' DefineDependantViewModels must run before InitialiseViewModel, whose override here uses
    ''' UserRightViewModelCollection. The parameterless constructor does none of this, so that
    ''' instance has no collection and no contact.
    ''' </summary>
    Public Sub New(ByVal IncludeContact As Boolean, ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact

        ' Without IncludeContact, ContactViewModel stays Nothing. Members that read it, such as
        ' GetDisplayName, UserName, NonWorkingTimeViewModelCollection and ShowCommunicationTools,
        ' expect it to be set.
        If IncludeContact Then
            Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        End If

        Me.DefineDependantViewModels()
        Me.InitialiseViewModel()

    End Sub

    Public Overrides Sub DefineDependantViewModels()

        ' The collection is created with this view model as its parent and the current root, so
        ' RootViewModel must already be set when this runs.
        Me.UserRightViewModelCollection = New UserRightViewModelCollection(Me.RootViewModel, Me, True)


    End Sub

#End Region

#Region "Override Procedures"

    ''' <summary>
    ''' Instead of loading lookup lists, this empties the user-right collection and always reports
    ''' success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim allOK As Boolean = True

        Me.UserRightViewModelCollection.ClearCollection(True)

        Return allOK

    End Function

    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        ' Dependent lists are reset the same way as in SetLookupValues, by clearing the user-right
        ' collection.
        Me.UserRightViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' The new row is created on ItemModel, so a record must be loaded. The row is wrapped in a
    ''' UserRightViewModel tied to the collection and this record is marked Modified. Refreshing
    ''' with LastItem then selects the new right as the current one.
    ''' </summary>
    Public Function AddUserRight() As UserRightViewModel

        Dim NewRecord As UserRightModel = Me.ItemModel.AddUserRight

        Dim NewModel As New UserRightViewModel(Me.UserRightViewModelCollection, True, NewRecord, Nothing, False)

        Me.Modified = True
        Me.UserRightViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastItem)

        Return NewModel


    End Function

    Public Overrides Sub SetRecordID(ByVal ID As Guid)

        ' Goes through the UserID setter, so an ID change raises notifications and is recorded by
        ' PropertyModified just like an edit.
        Me.UserID = ID

    End Sub

#End Region

#Region "UserCodeSelectableListViewModel"


#Region "Area"


    Public Property AreaLK As List(Of LKAreaViewModel)
        Get

            Return Me._AreaLK
        End Get
        Set(value As List(Of LKAreaViewModel))
            Me._AreaLK = value
        End Set
    End Property

    ''' <summary>
    ''' FilterLookup narrows AreaLK under the "Area" key. When AreaLK was never assigned the result
    ''' is Nothing rather than an empty list, so bindings must allow Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
        Get
            If Me.AreaLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKAreaViewModel)("Area", Me.AreaLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "UserGroup"

    Public Property UserGroupLK As List(Of LKUserGroupViewModel)
        Get

            Return Me._UserGroupLK
        End Get
        Set(value As List(Of LKUserGroupViewModel))
            Me._UserGroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableUserGroupLK As List(Of LKUserGroupViewModel)
        Get
            ' Same rule as AvailableAreaLK: the list is filtered under the "UserGroup" key, and
            ' the result is Nothing while UserGroupLK is unset.
            If Me.UserGroupLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKUserGroupViewModel)("UserGroup", Me.UserGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region


#End Region

    '--------------------------------------------------------------------------------------------------
#Region "ChildLink Dependencies"
    '--------------------------------------------------------------------------------------------------

#Region "User Area"

    ''' <summary>
    ''' Read-only text from the linked area lookup. The null-conditional gives Nothing when
    ''' Area_AreaLK is not set, and the visibility rule below treats that as empty.
    ''' </summary>
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc As String
        Get
            If IsDesignMode Then
                Return "(AreaDsc Value)"
            Else
                Return Area_AreaLK?.AreaDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Area_AreaDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The user-code label key is "Area_AreaDsc", but the language fallback uses the
            ' shorter key "AreaDsc" with the default "Area".
            If Not Me.UserGetLabelDsc("Area_AreaDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Area_AreaDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Area_AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        ' An Area_AreaDsc of Nothing equals "" here, so in detail view a user
                        ' without a linked area hides this field.
                        If Area_AreaDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else

                        Return True

                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Area_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Area_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Area_Archive_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Area_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both Notspecified branches show the archive field; only user code can hide
                    ' it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowDetail Then
                        Return True
                    Else

                        Return True

                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' The test uses the root's runtime type. With no root, RootViewModel?.GetType() is
            ' Nothing and IsAssignableFrom returns False, so the error message is shown and
            ' Nothing returned. Each collection property below repeats this pattern, so callers
            ' must cope with Nothing.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            Else
                BaseViewModel.DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parent flags are read from the root's IsChildOnScheduleView and IsChildOnDiaryView. On a
    ''' root of another type the error is shown and False is returned instead of Nothing.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                BaseViewModel.DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType()) Then
                Return CType(Me.RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                BaseViewModel.DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' This card is itself neither a schedule view nor a diary view, so both of its own flags are
    ''' constant False.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return False
        End Get
    End Property


    Public ReadOnly Property UserName As String
        Get
            ' Unlike GetDisplayName, the space is never trimmed, so with no names this returns a
            ' single space. It also needs ContactViewModel to be set.
            Return Me.ContactViewModel.FirstName + " " + Me.ContactViewModel.LastName
        End Get
    End Property

    Public ReadOnly Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            ' Non-working time belongs to the contact, so this forwards to the ContactViewModel's
            ' collection and needs that view model present.
            Return Me.ContactViewModel.NonWorkingTimeViewModelCollection

        End Get
    End Property

    Public ReadOnly Property ContactCategory As ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            ' A fixed category that tells IContactTypeViewModel consumers this contact is a user.
            Return ContactCategoryEnum.User
        End Get
    End Property


#End Region

    '--------------------------------------------------------------------------------------------------
#Region "Properties Not Directly Related to Database"
    '--------------------------------------------------------------------------------------------------
    Public Property ZendevioStatus As String
        Get
            Return m_ZendevioStatus
        End Get
        Set(value As String)
            ' An empty name goes to ChangePropertyValue, and the ZendevioStatus notification is
            ' raised only when the value actually changed.
            If Me.ChangePropertyValue(m_ZendevioStatus, value, "") Then
                RaisePropertyChanged("ZendevioStatus")
            End If
        End Set
    End Property
    Private Property ShowInvite As Boolean
        Get
            Return m_ShowInvite
        End Get
        Set(value As Boolean)
            ' A real change also refreshes the toolbar once, because ShowToolBarTool computes the
            ' UserInvite tool's visibility from ShowInvite.
            If Me.ChangePropertyValue(m_ShowInvite, value, "") Then
                RaisePropertyChanged("ShowInvite")
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property
    Public Property HTMLSave As Boolean
        Get
            Return m_HTMLSave
        End Get
        Set(value As Boolean)
            ' BeforeUpdateUserCodeAsync sets this to True before each save is passed on; nothing
            ' in this class sets it back.
            If Me.ChangePropertyValue(m_HTMLSave, value, "") Then
                RaisePropertyChanged("HTMLSave")
            End If
        End Set
    End Property
    Public Property UserGroupRightViewItems As IEnumerable(Of UserGroupRightNode)
        Get
            Return m_UserGroupRightViewItems
        End Get
        Set(value As IEnumerable(Of UserGroupRightNode))
            ' Replacing the sequence notifies bindings only when ChangePropertyValue reports a
            ' different value.
            If Me.ChangePropertyValue(m_UserGroupRightViewItems, value, "") Then
                RaisePropertyChanged("UserGroupRightViewItems")
            End If
        End Set
    End Property

    Public ReadOnly Property ThemeList As List(Of String)
        Get
            ' Builds a fresh two-item list on every read, so edits to the returned list are not
            ' kept.
            Return New List(Of String)({"Dark", "Light"})
        End Get
    End Property

#End Region

    Public Overrides Sub InitialiseViewModel()
        ' Base initialisation runs first. Then the user-right collection is told not to refresh
        ' the toolbar when its selection changes, which needs the collection made in
        ' DefineDependantViewModels.
        MyBase.InitialiseViewModel()
        Me.UserRightViewModelCollection.RefreshToolBarOnSelectionChanged = False
    End Sub

    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        ' Only the "UserGroup" tab depends on configuration, through UseGroups; every other tab
        ' parameter is visible.
        Select Case CStr(parameter)
            Case "UserGroup"
                Return XperiosViewModel.CurrentConfiguration.UseGroups
            Case Else
                Return True
        End Select
    End Function
    Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' HTMLSave is set before delegating, so the base update path and any listeners see it set
        ' for this save.
        Me.HTMLSave = True
        Return MyBase.BeforeUpdateUserCodeAsync()
    End Function
    Public Overrides Sub AfterAddItem()
        ' The null-conditional skips the call when the collection was never created. Otherwise
        ' bindings re-read AvailableGroups after a new item is added.
        Me.UserRightViewModelCollection?.RaisePropertyChanged("AvailableGroups")
    End Sub
    Public Overrides Function GetDisplayName() As String
        ' First and last name joined by one space: "Ann" and "Lee" give "Ann Lee"; with only
        ' "Ann" the result is "Ann " with a trailing space.
        ' With neither name the result is "".
        Dim _Name As String = Me.ContactViewModel.FirstName + " " + Me.ContactViewModel.LastName
        ' Catching this single case lets DisplayName fall through to the lookup name, the contact
        ' name or the adding placeholder.
        If _Name = " " Then
            Return ""
        End If
        Return _Name
    End Function

    ''' <summary>
    ''' Adds one rule on top of the base: ApplyAreaFilter shows only while Area is set. The _Visible
    ''' properties above consult this method first, before their own rules.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ApplyAreaFilter"
                If Me.Area IsNot Nothing Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)

        End Select
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The list is rebuilt from empty on each call, so repeated calls never duplicate the
        ' UserInvite item. Its visibility is a lambda that runs whenever the toolbar asks, not
        ' when the item is defined.
        ToolBarItems.Clear()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "UserInvite", .ToolBarToolTip = "SendAsync User Access Invite to User", .ButtonPath = "UserInvite", .ToolBarItemVisibleAction = Function() ShowToolBarTool("UserInvite")})
        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base is asked for every key. Any key other than UserInvite returns that base answer
        ' unchanged.
        Dim Result As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey
            Case "UserInvite"
                ' For UserInvite the base result is dropped. The tool follows ShowInvite only
                ' on tab index 1 when the contact has no ZendevioContactID; otherwise the
                ' answer is Nothing.
                Return If(Me.RootViewModel.SelectedTabIndex = 1 AndAlso Me.ContactViewModel.ZendevioContactID Is Nothing, ShowInvite, Nothing)
        End Select

        Return Result
    End Function

    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        ' Each case tests contact fields. An Email of Nothing equals "", so a missing address
        ' hides SendMail. SendSMS needs either mobile number, and Or evaluates both sides. Unknown
        ' keys return Nothing rather than True or False.
        Select Case ToolBarItemKey
            Case "SendMail"
                Return Me.ContactViewModel.Email <> ""
            Case "SendSMS"
                Return Me.ContactViewModel.Mobile1 <> "" Or Me.ContactViewModel.Mobile2 <> ""
            Case "Messaging"
                ' Messaging needs both a ZendevioContactID and messaging to be available
                ' system wide; SecureMessage needs only the ID.
                Return Me.ContactViewModel.ZendevioContactID IsNot Nothing AndAlso XperiosViewModel.IsMessagingAvailable
            Case "SecureMessage"
                Return Me.ContactViewModel.ZendevioContactID IsNot Nothing
            Case "AddJournalEntry"
                Return True
        End Select
        Return Nothing
    End Function

End Class
