' Presents one issue-event attachment record to bound views. Each editable field reads from the
' loaded ItemModel, falls back to the lookup view model, and has label, visibility and tooltip
' companions driven by user-code hooks and the current ViewMode. Setters update the model, raise
' change notifications and flag this item, and its parent collection when attached, as modified.
' Properties prefixed IssueEventID_ expose read-only fields of the related issue event through
' IssueEventID_IssueEventLK. GetItemAsync loads the model through IssueEventAttachmentProxy,
' SaveDataAsync writes it back and then pushes the change to sync storage, and the open, save and
' AttachmentURL members fetch a secure blob URI for the stored file.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' ViewModel class that contains the core properties and methods for ViewModel representing IssueEventAttachment Model 'IssueEventAttachmentModel'
''' </summary>
Partial Public Class IssueEventAttachmentViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_IssueEventID_IssueEventLK As LKIssueEventViewModel

    ''' <summary>
    ''' The collection this item belongs to
    ''' </summary>
    Public ReadOnly Property ParentCollection As IssueEventAttachmentViewModelCollection
        Get
            ' DirectCast passes Nothing through as Nothing, so a standalone item gets Nothing
            ' here. A ParentListCollection of any other type throws InvalidCastException instead
            ' of yielding Nothing.
            Return DirectCast(ParentListCollection, IssueEventAttachmentViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The model for this item
    ''' </summary>
    Public Property ItemModel As Models.IssueEventAttachmentModel
        Get
            ' The same cast rule applies to the model. The setter writes into ItemModelBase, the
            ' one backing store this property shares with the base class, so reads through either
            ' name see the same object.
            Return DirectCast(ItemModelBase, Models.IssueEventAttachmentModel)
        End Get
        Set(value As Models.IssueEventAttachmentModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Model Property Properties"
#Region "Property AttachmentID"
    ''' <summary>
    ''' The Attachment ID
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "AttachmentID")>
    Public Property AttachmentID As Guid

        Get
            ' The design-mode check comes before any model access, so designers render a fixed
            ' placeholder without needing a loaded model or lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Values come from the loaded model first, then from the lookup view model, and
            ' otherwise the type default. InitLookupViewModel gives the lookup an empty model, so
            ' the second branch can answer before any item has been fetched.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AttachmentID
            End If

            If LKIssueEventAttachmentViewModel IsNot Nothing Then
                ' The lookup stores the attachment key under "ID", not "AttachmentID", so renaming
                ' either key silently breaks this fallback.
                Return LKIssueEventAttachmentViewModel.GetValue(Of Guid)("ID")
            End If

            ' Nothing converted to Guid is Guid.Empty, which GetItemAsync then uses as the key
            ' when neither model nor lookup is present.
            Return Nothing
        End Get

        Set(ByVal value As Guid)
            ' Without a loaded model the assignment is dropped, and the getter keeps returning the
            ' previous model-less value.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.AttachmentID

                ' Only the return value of ChangePropertyValue decides whether PropertyChanged is
                ' raised. The marking steps below run even when it reports no change, so assigning
                ' the current value still leaves the model and item flagged as modified.
                Dim KeyChanged = ChangePropertyValue(ItemModel.AttachmentID, value, "AttachmentID")
                If KeyChanged Then
                    RaisePropertyChanged("AttachmentID")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item propagates its dirty state to the collection; a detached
                ' item marks only itself.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' OldValue is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value that was in place before the edit.
                PropertyModified("AttachmentID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AttachmentID_Label() As String
        Get
            Dim LabelDesc As String = ""
            ' UserGetLabelDsc fills LabelDesc through its second argument and returns True when
            ' user code supplies a label. Otherwise the language lookup runs with the field key
            ' and the English text as its fallback.
            Dim ResultBool = UserGetLabelDsc("AttachmentID", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("AttachmentID", "Attachment ID")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we displaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AttachmentID_Visible As Boolean
        Get
            ' All _Visible properties follow this rule: Hide and Show from the user-code hook
            ' override everything, Notspecified defers to ViewMode, and any other enum value hides
            ' the field. For this key field, every ViewMode shows it.
            Select Case UserCodeCheckVisibility("AttachmentID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' User defined tooltip
    ''' </summary>
    ''' <remarks>To avoid localisation issues or complex translation features this has been sourced from the database</remarks>
    Public ReadOnly Property AttachmentID_ToolTip() As String
        Get
            Dim tt = UserDefinedToolTip("AttachmentID")

            ' VB string equality treats Nothing as equal to "", so a hook that returns either one
            ' falls back to the language string.
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("AttachmentID_ToolTip", "Enter Attachment ID")
            End If

            Return tt
        End Get
    End Property
#End Region

#Region "Property AttachmentName"
    ''' <summary>
    ''' Attachment Display Name
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "AttachmentName", MaxLength:=100)>
    Public Property AttachmentName As String

        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AttachmentName Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.AttachmentName
            End If

            If LKIssueEventAttachmentViewModel IsNot Nothing Then
                Return LKIssueEventAttachmentViewModel.GetValue(Of String)("AttachmentName")
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)
            ' String setters also ignore Nothing, so the field can be set to "" but never cleared
            ' to Nothing through this property. The Guid setters have no such check.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.AttachmentName

            ' The same flow as AttachmentID follows: notify only on a reported change, but always
            ' mark the model, the collection when attached, and the item as modified.
            Dim KeyChanged = ChangePropertyValue(ItemModel.AttachmentName, value, "AttachmentName")
            If KeyChanged Then
                RaisePropertyChanged("AttachmentName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AttachmentName", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AttachmentName_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("AttachmentName", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we displaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AttachmentName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttachmentName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty name hides the field. Because VB compares
                            ' Nothing as "", a name that is Nothing, when neither model nor lookup
                            ' is present, hides it too. Amend and Add always show it.
                            If AttachmentName = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' User defined tooltip
    ''' </summary>
    ''' <remarks>To avoid localisation issues or complex translation features this has been sourced from the database</remarks>
    Public ReadOnly Property AttachmentName_ToolTip() As String
        Get
            ' The tooltip hook is keyed by the bare field name; an empty or Nothing result falls
            ' back to the language key with a _ToolTip suffix.
            Dim tt = UserDefinedToolTip("AttachmentName")

            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("AttachmentName_ToolTip", "Enter Attachment Name")
            End If

            Return tt
        End Get
    End Property
#End Region

#Region "Property IssueEventID"
    ''' <summary>
    ''' Issue Event Possible values in [tblIssueEvent]
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "IssueEventID")>
    Public Property IssueEventID As Guid

        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueEventID
            End If

            ' The fallback reads "IssueEventID" from the lookup under the same name, unlike
            ' AttachmentID, which reads "ID".
            If LKIssueEventAttachmentViewModel IsNot Nothing Then
                Return LKIssueEventAttachmentViewModel.GetValue(Of Guid)("IssueEventID")
            End If

            Return Nothing
        End Get

        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueEventID

                ' When the foreign key changes, a second notification for
                ' "IssueEventID_IssueEventIDLK" is raised so bindings keyed on that name refresh
                ' together with the key.
                Dim KeyChanged = ChangePropertyValue(ItemModel.IssueEventID, value, "IssueEventID")
                If KeyChanged Then
                    RaisePropertyChanged("IssueEventID")
                    RaisePropertyChanged("IssueEventID_IssueEventIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("IssueEventID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we displaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Visible As Boolean
        Get
            ' The key field is shown in every known ViewMode, empty or not, because no empty-value
            ' test is made here.
            Select Case UserCodeCheckVisibility("IssueEventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' User defined tooltip
    ''' </summary>
    ''' <remarks>To avoid localisation issues or complex translation features this has been sourced from the database</remarks>
    Public ReadOnly Property IssueEventID_ToolTip() As String
        Get
            Dim tt = UserDefinedToolTip("IssueEventID")

            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("IssueEventID_ToolTip", "Enter Issue Event ID")
            End If

            Return tt
        End Get
    End Property
#End Region

#Region "Property MediaType"
    ''' <summary>
    ''' File Type (MIME Type)
    ''' </summary>
    <VSEditor("tblIssueEventAttachment", "MediaType", MaxLength:=100)>
    Public Property MediaType As String

        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MediaType Value)"
            End If

            ' MediaType also drives the Select in AttachmentURL and the extension in
            ' SaveAttachmentAsync. The design-mode placeholder matches none of the image cases
            ' there.
            If ItemModel IsNot Nothing Then
                Return ItemModel.MediaType
            End If

            If LKIssueEventAttachmentViewModel IsNot Nothing Then
                Return LKIssueEventAttachmentViewModel.GetValue(Of String)("MediaType")
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)
            ' As with AttachmentName, a Nothing value or a missing model leaves MediaType
            ' unchanged.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.MediaType

            Dim KeyChanged = ChangePropertyValue(ItemModel.MediaType, value, "MediaType")
            If KeyChanged Then
                RaisePropertyChanged("MediaType")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("MediaType", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("MediaType", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we displaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty or Nothing media type hides the field, using
                            ' the same Nothing-equals-"" rule as AttachmentName.
                            If MediaType = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' User defined tooltip
    ''' </summary>
    ''' <remarks>To avoid localisation issues or complex translation features this has been sourced from the database</remarks>
    Public ReadOnly Property MediaType_ToolTip() As String
        Get
            Dim tt = UserDefinedToolTip("MediaType")

            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            End If

            Return tt
        End Get
    End Property
#End Region


#End Region

#Region "Lookup View Model properties"
#Region "Lookup Property LKViewModel"
    ''' <summary>
    ''' Lookup View Model
    ''' </summary>
    Public ReadOnly Property LKIssueEventAttachmentViewModel As LKIssueEventAttachmentViewModel
        Get
            ' The base LKViewModel is cast to the attachment lookup type. This is Nothing until a
            ' lookup is assigned by the constructor argument or by InitLookupViewModel.
            Return DirectCast(LKViewModel, LKIssueEventAttachmentViewModel)
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' The root view model of the parent collection
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A standalone item has no root. Inside a collection the root is whatever the
            ' collection reports, so every item of one collection shares it.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Create a new IssueEventAttachment view model
    ''' </summary>
    Public Sub New(ByVal ParentCollection As IssueEventAttachmentViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Parent, model and lookup are assigned before InitialiseViewModel runs last, so
        ' initialisation sees a fully populated item. The null-conditional lets a Nothing
        ' collection through for standalone use.
        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attach needs a non-null collection, because the item adds itself to VmList through
        ' Me.ParentCollection. The Me. prefix is needed because the constructor parameter shadows
        ' the property of the same name.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is fixed for every instance of this type.
        ItemTypeDsc = "IssueEventAttachments"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Create the lookup view model
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' The lookup is created with a fresh, empty model, so the getters' second branch has a
        ' non-null source to read from before any data is loaded.
        Dim LKVM As New LKIssueEventAttachmentViewModel With {
            .LKIssueEventAttachmentModel = New Models.LKIssueEventAttachmentModel()
        }
        LKViewModel = LKVM
    End Sub

#Region "IssueEventID_IssueEventLK Lookup Properties"
    ''' <summary>
    ''' Issue ID (Lookup from [tblIssueEvent].[IssueEventID])
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueID")>
    Public ReadOnly Property IssueEventID_IssueID As Guid
        Get
            ' Every lookup-backed property follows this pattern: a design-mode placeholder, then a
            ' read from IssueEventID_IssueEventLK, or the type default converted from Nothing when
            ' that lookup is Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                Return Nothing
            End If
            Return LKViewMode.IssueID
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueID_Label() As String
        Get
            Dim LabelDesc As String = ""
            ' The two keys differ. User code is asked for "IssueEventID_IssueID", but the language
            ' fallback uses the bare column key "IssueID".
            Dim ResultBool = UserGetLabelDsc("IssueEventID_IssueID", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueID_Visible As Boolean
        Get
            ' Like the key field, the related issue ID is shown in every known ViewMode, even when
            ' it is Guid.Empty.
            Select Case UserCodeCheckVisibility("IssueEventID_IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' The person who raised the issue (Lookup from [tblIssueEvent].[RaisedByZendevioID])
    ''' </summary>
    <VSEditor("tblIssueEvent", "RaisedByZendevioID")>
    Public ReadOnly Property IssueEventID_RaisedByZendevioID As Guid?
        Get
            ' This value is a nullable Guid, so Return Nothing gives a Guid? with no value rather
            ' than Guid.Empty. That is why the View-mode check below uses Is Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                Return Nothing
            End If
            Return LKViewMode.RaisedByZendevioID
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_RaisedByZendevioID_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_RaisedByZendevioID", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_RaisedByZendevioID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_RaisedByZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the field is hidden both when the lookup is absent and
                            ' when the related event has no raiser ID.
                            If IssueEventID_RaisedByZendevioID Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' Name (Lookup from [tblIssueEvent].[RaisedByName])
    ''' </summary>
    <VSEditor("tblIssueEvent", "RaisedByName", MaxLength:=50)>
    Public ReadOnly Property IssueEventID_RaisedByName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RaisedByName Value)"
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                Return Nothing
            End If
            ' RaisedByName is returned from the lookup as stored. The visibility rule below hides
            ' it in View mode when it is Nothing or "".
            Return LKViewMode.RaisedByName
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_RaisedByName_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_RaisedByName", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_RaisedByName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_RaisedByName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and "" both count as empty here, so a missing lookup hides
                            ' the name in View mode.
                            If IssueEventID_RaisedByName = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' Issue Event Detail (Lookup from [tblIssueEvent].[IssueEventDetail])
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventDetail", MaxLength:=4000)>
    Public ReadOnly Property IssueEventID_IssueEventDetail As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(IssueEventDetail Value)"
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                Return Nothing
            End If
            ' The detail text comes straight from the lookup. Only the View-mode visibility check
            ' treats an empty value specially.
            Return LKViewMode.IssueEventDetail
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueEventDetail_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_IssueEventDetail", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("IssueEventDetail", "Issue Event Detail")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueEventDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_IssueEventDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If IssueEventID_IssueEventDetail = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' Date Raised (Lookup from [tblIssueEvent].[IssueEventDateTime])
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventDateTime")>
    Public ReadOnly Property IssueEventID_IssueEventDateTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a fixed placeholder date so the formatted property has
                ' something to display.
                Return CDate("01-Jan-2000")
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                ' Nothing converted to Date is Date.MinValue. That is exactly what the View-mode
                ' visibility check tests for, so a missing lookup hides the date.
                Return Nothing
            End If
            Return LKViewMode.IssueEventDateTime
        End Get
    End Property

    ''' <summary>
    ''' Formatted Date Raised (Lookup from [tblIssueEvent].[IssueEventDateTime])
    ''' </summary>
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' The user formatter wins when it returns True. Otherwise the pattern dd-MMM-yy gives
            ' a two-digit day, an abbreviated month name and a two-digit year joined by hyphens.
            ' CurrentUICulture picks the language of the month name.
            Dim ResultBool = UserGetFormattedValue("IssueEventID_IssueEventDateTime", FormattedValue)
            If ResultBool = False Then
                FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,
                                    "{0:dd-MMM-yy}", Me.IssueEventID_IssueEventDateTime)
            End If

            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_IssueEventDateTime", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("IssueEventDateTime", "Issue Event Date Time")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_IssueEventDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_IssueEventDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The date is compared with Date.MinValue, the value a missing lookup
                            ' produces, so in View mode only dates that were actually loaded are
                            ' shown.
                            If IssueEventID_IssueEventDateTime = Date.MinValue Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' H = Help Desk Post; P = Private Note; U = User Post (Lookup from [tblIssueEvent].[EventType])
    ''' </summary>
    <VSEditor("tblIssueEvent", "EventType", MaxLength:=1)>
    Public ReadOnly Property IssueEventID_EventType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode placeholder "H" is one of the codes the formatted property maps.
                Return "H"
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                Return Nothing
            End If
            Return LKViewMode.EventType
        End Get
    End Property

    ''' <summary>
    ''' Formatted H = Help Desk Post; P = Private Note; U = User Post (Lookup from [tblIssueEvent].[EventType])
    ''' </summary>
    Public ReadOnly Property IssueEventID_EventType_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' When the user formatter answers, its FormattedValue is returned at the end.
            ' Otherwise the Select below returns directly and FormattedValue is never used.
            Dim ResultBool = UserGetFormattedValue("IssueEventID_EventType", FormattedValue)
            If ResultBool = False Then
                ' Four codes are mapped, including "S", and any other code gives an empty string.
                ' For example, "P" yields "Private Note", while Nothing returns "" before the
                ' Select runs.
                If IssueEventID_EventType Is Nothing Then Return ""
                Select Case IssueEventID_EventType
                    Case "H"
                        Return "Help Desk Post"
                    Case "P"
                        Return "Private Note"
                    Case "S"
                        Return "SharedNote"
                    Case "U"
                        Return "User Post"
                    Case Else
                        Return ""
                End Select
            End If

            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_EventType_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_EventType", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_EventType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_EventType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The raw code, not the formatted text, is tested, so a stored code
                            ' that maps to "" is still shown in View mode.
                            If IssueEventID_EventType = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' Boolean flag that tells us if 'Help Desk Post' is visible
    ''' </summary>
    Public ReadOnly Property IssueEventID_EventType_HelpDeskPost_Visible As Boolean
        Get
            ' Each EventType option has its own user-code key. When the hook is Notspecified the
            ' option is shown whatever the ViewMode or the current value, and unknown enum values
            ' hide it.
            Select Case UserCodeCheckVisibility("IssueEventID_EventType_HelpDeskPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Boolean flag that tells us if 'Private Note' is visible
    ''' </summary>
    Public ReadOnly Property IssueEventID_EventType_PrivateNote_Visible As Boolean
        Get
            ' This follows the same rule for the "P" option, keyed as
            ' IssueEventID_EventType_PrivateNote.
            Select Case UserCodeCheckVisibility("IssueEventID_EventType_PrivateNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Boolean flag that tells us if 'SharedNote' is visible
    ''' </summary>
    Public ReadOnly Property IssueEventID_EventType_SharedNote_Visible As Boolean
        Get
            ' This follows the same rule for the "S" option, keyed as
            ' IssueEventID_EventType_SharedNote.
            Select Case UserCodeCheckVisibility("IssueEventID_EventType_SharedNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Boolean flag that tells us if 'User Post' is visible
    ''' </summary>
    Public ReadOnly Property IssueEventID_EventType_UserPost_Visible As Boolean
        Get
            ' This follows the same rule for the "U" option, keyed as
            ' IssueEventID_EventType_UserPost.
            Select Case UserCodeCheckVisibility("IssueEventID_EventType_UserPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Sentiment (Lookup from [tblIssueEvent].[Sentiment])
    ''' </summary>
    <VSEditor("tblIssueEvent", "Sentiment")>
    Public ReadOnly Property IssueEventID_Sentiment As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                ' Nothing converted to Decimal is 0. The View-mode check hides 0, so a missing
                ' lookup and a stored sentiment of exactly zero are both hidden.
                Return Nothing
            End If
            Return LKViewMode.Sentiment
        End Get
    End Property

    ''' <summary>
    ''' Formatted Sentiment (Lookup from [tblIssueEvent].[Sentiment])
    ''' </summary>
    Public ReadOnly Property IssueEventID_Sentiment_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            Dim ResultBool = UserGetFormattedValue("IssueEventID_Sentiment", FormattedValue)
            If ResultBool = False Then
                ' String.Format without a provider uses the current culture, so the decimal
                ' separator follows it; a sentiment of 1.5 shows as "1.5" or "1,5".
                FormattedValue = String.Format("{0}", Me.IssueEventID_Sentiment)
            End If

            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Sentiment_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_Sentiment", LabelDesc)

            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("Sentiment", "Sentiment")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Sentiment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_Sentiment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If IssueEventID_Sentiment = 0 Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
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
    ''' Vote (Lookup from [tblIssueEvent].[Vote])
    ''' </summary>
    <VSEditor("tblIssueEvent", "Vote")>
    Public ReadOnly Property IssueEventID_Vote As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            Dim LKViewMode = IssueEventID_IssueEventLK
            If LKViewMode Is Nothing Then
                ' Nothing converted to Boolean is False, so a missing lookup reads as an unset
                ' vote.
                Return Nothing
            End If
            Return LKViewMode.Vote
        End Get
    End Property

    ''' <summary>
    ''' The db description for the property
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Vote_Label() As String
        Get
            Dim LabelDesc As String = ""
            Dim ResultBool = UserGetLabelDsc("IssueEventID_Vote", LabelDesc)
            If ResultBool = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("Vote", "Vote")
            End If

            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Are we dislaying this field
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IssueEventID_Vote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueEventID_Vote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Vote is shown in every known ViewMode regardless of its value, unlike the
                    ' other lookup fields that hide empty values in View mode.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case ViewModeEnum.Amend
                            Return True
                        Case ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


    ''' <summary>
    ''' Get the default folder for Xperios
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property DefaultFolder As String

        Get
            ' The folder comes from the platform helper with a fixed folder name. The second
            ' argument is True only when the proxy's data manager instance is Offline. The path is
            ' resolved again on each read.
            Return Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Offline)
        End Get

    End Property


    ''' <summary>
    ''' Flag to indicate when a temp file does not exist locally
    ''' </summary>
    ''' <returns></returns>
    Public Property TempFileExists As Boolean
        Get
            Return m_TempFileExists
        End Get
        Set(value As Boolean)
            ' An empty name is passed to ChangePropertyValue, and the real property name is raised
            ' here, only when a change is reported.
            If ChangePropertyValue(Of Boolean)(m_TempFileExists, value, "") Then
                RaisePropertyChanged("TempFileExists")
            End If

        End Set

    End Property
    ''' <summary>
    ''' This is the backing store for TempFileExists; it is False until the setter assigns True.
    ''' </summary>
    Private m_TempFileExists As Boolean

    Public ReadOnly Property ExportedTo_Label As String
        Get
            ' The localised text and the current DefaultFolder path are joined with a space and
            ' rebuilt on every read.
            Return XperiosLanguage.GetLanguageString("ExportedTo", "Exported to") + " " + Me.DefaultFolder
        End Get
    End Property

    ''' <summary>
    ''' Asks the user for a target file, gets a secure URI for the attachment blob, and downloads
    ''' the blob to that file. Every exit, including errors and cancellation, returns
    ''' CommandReplyContext(True). Failures are reported only through error dialogs.
    ''' </summary>
    Public Async Function SaveAttachmentAsync() As Task(Of CommandReplyContext)
        Try
            ' Create Download Dialogue
            Dim ext As String
            ' The extension is the text after the first slash. For "image/png", IndexOf gives 5,
            ' ext becomes "png" and the filter is "png|*.png". With no slash, IndexOf gives -1, so
            ' Substring(0) keeps the whole string. A Nothing MediaType throws here and is handled
            ' by the Catch below.
            Dim indexOfSlash As Integer = MediaType.IndexOf("/")
            ext = MediaType.Substring(indexOfSlash + 1)
            ' The view loader is resolved from the bootstrapper container. An empty filename is
            ' treated as no file chosen and ends the method without a request.
            Dim filename As String = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SaveFileDialog(String.Format("{0}|*.{1}", ext, ext), "", "")

            If filename = "" Then
                Return New CommandReplyContext(True)
            End If

            Dim AttachmentURL As String = ""

            'can be attached to master customer records. Therefore we must specify which customer is calling the file 
            Dim CustomerNo = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString()
            ' With UseMaster set, the fixed customer number replaces the current customer's, so
            ' the blob is requested under that customer. GetAttachmentURLAsync applies the same
            ' rule, and the two must stay in step.
            If ParentCollection.UseMaster Then
                CustomerNo = "100001"
            End If

            Dim containerName = "IssueAttachments"
            ' The blob name is the attachment key as a string inside a fixed container, so both
            ' must match how the file was stored.
            Dim BlobID = AttachmentID.ToString()

            Using azureBlobManagerProxy = New AzureBlobManagerProxy()

                'if the call to the Back End fails we need to catch what the error was i.e. show the error as a dialogue!
                Dim result As ServerURIReplyContext = Await azureBlobManagerProxy.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.Media, CustomerNo, containerName, BlobID, 60)
                ' On a failed reply the error context is shown and the method returns before any
                ' download. The Using block still disposes the proxy on that early return.
                If result.Success Then
                    AttachmentURL = result.URI.ToString()
                Else
                    DisplayErrorMessage("Reading Attachment", result.ErrorContext, True, Nothing)
                    Return New CommandReplyContext(True)
                End If

                ' The download writes the URI's content to the chosen path while the proxy is
                ' still in scope.
                Await TortenixHTTPClient.DownloadFileAsync(AttachmentURL, filename)

            End Using

            Return New CommandReplyContext(True)
        Catch ex As Exception
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("SaveAttachmentError", "Error saving attachment"), ex, True)
            Return New CommandReplyContext(True)
        End Try

    End Function

    ''' <summary>
    ''' Opens the attachment by handing its secure URI to the operating system. An empty URI, or any
    ''' failure, ends with the same CommandReplyContext(True) as success.
    ''' </summary>
    Public Async Function OpenAttachmentAsync() As Task(Of CommandReplyContext)
        Try

            Dim AttachmentURL = Await GetAttachmentURLAsync()

            ' GetAttachmentURLAsync returns "" when no URI could be obtained, so nothing is opened
            ' in that case.
            If Not AttachmentURL = "" Then

                ' UseShellExecute set to True passes the URL to the operating system's registered
                ' handler instead of trying to run it as an executable.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(AttachmentURL) With {.UseShellExecute = True})

            Else

                Return New CommandReplyContext(True)

            End If

        Catch ex As Exception
            ' Exceptions from starting the process show a generic message and fall through to the
            ' final return.
            DisplayErrorMessage("Download Attachment", "Failed to open file", True)
        End Try
        Return New CommandReplyContext(True)
    End Function

    ''' <summary>
    ''' Builds the same customer, container and blob request as SaveAttachmentAsync and returns the
    ''' URI as a string. Callers treat the "" result as no URL available.
    ''' </summary>
    Private Async Function GetAttachmentURLAsync() As Task(Of String)
        Dim CustomerNo = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString()
        ' The UseMaster substitution happens outside the Try, before the proxy call.
        If ParentCollection.UseMaster Then
            CustomerNo = "100001"
        End If

        Dim containerName = "IssueAttachments"
        Dim BlobID = AttachmentID.ToString()

        Try
            Dim result As New ServerObjectReplyContext(Of Byte())

            Using azureBlobManagerProxy = New AzureBlobManagerProxy()
                'if the call to the Back End fails we need to catch what the error was i.e. show the error as a dialogue!
                Dim operationResult As ServerURIReplyContext = Await azureBlobManagerProxy.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.Media, CustomerNo, containerName, BlobID, 60)

                ' The URI string is returned only when this condition holds and the reply carries
                ' a non-null URI. Every other outcome reaches the final Return "".
                If result.Success AndAlso operationResult.URI IsNot Nothing Then
                    Return operationResult.URI.ToString()
                End If
            End Using

        Catch ex As Exception
            ' Exceptions from the proxy call show a dialog and yield "". The background fetch in
            ' AttachmentURL then leaves its cache empty.
            DisplayErrorMessage("Download Attachment", "Failed to open file", True)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Load the item if it has not been loaded yet
    ''' </summary>
    ''' <returns></returns>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The item is fetched only when no model is loaded yet, with mask 0. An already loaded
        ' item gets an empty reply and no server call.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Get an item
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Bitmask that allows specfiic lists of model data to be returned in the database call</param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The key comes from AttachmentID, so it is the model's key, the lookup's "ID" value, or
        ' Guid.Empty when neither is present.
        Return Await GetItemAsync(AttachmentID, IncludeDependantsMask)


    End Function

    ''' <summary>Get the Model for the key item passed as a parameter</summary>
    ''' <param name="ID">The object Guid</param>
    ''' <param name="IncludeDependantsMask">Bitmask that allows specfiic lists of model data to be returned in the database call</param>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before UpdateRequiredAsync runs, so that check and
        ' the loading steps below see the requested mask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the method returns an empty reply and leaves the current
        ' model untouched.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        If ParentCollection Is Nothing Then
            ' Only standalone items load lookups here; items inside a collection skip this step.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        ' The proxy is built with UseMaster and True here, while SaveDataAsync builds it with
        ' False.
        Dim IssueEventAttachmentProxy = New DataProxy.IssueEventAttachmentProxy(UseMaster, True)

        Dim Result = Await IssueEventAttachmentProxy.GetIssueEventAttachmentModelAsync(ID)

        If Result.Success = True Then

            ' A successful call that returns no model is turned into a failure whose message
            ' includes the requested ID, so callers see not-found as an error.
            If Result.Model Is Nothing Then
                Result.ResultInformation = ""
                Result.Success = False
                Result.ErrorContext = New ErrorContext($"IssueEventAttachment with ID {ID} not found", "", "")
                Return Result.ToServerReplyContext
            End If

            ' From here on, setters and getters work on the newly fetched model.
            Me.ItemModel = Result.Model

            ' Load any linked objects and lookups
            Dim LoadLinkedTablesResult = Await LoadLinkedTablesAsync()


            ' The results of the linked-table load and of AfterGetItemAsync are not inspected. The
            ' reply returned is the fetch result alone.
            Dim AfterGetResult = Await AfterGetItemAsync

            ' Modified is cleared last, after the model is assigned and the hooks have run, so a
            ' freshly loaded item starts clean.
            Modified = False

        End If

        Return Result.ToServerReplyContext

    End Function


    ''' <summary>
    ''' Used to load linked tables (foreign keys)
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables are loaded for this type; the call completes at once with an empty
        ' reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Used to load linked tables (foreign keys) that are stored locally (not in ViewModelCollection)
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No locally stored linked tables exist for this type, so GetItemAsync gets an immediate
        ' empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save data
    ''' </summary>
    ''' <returns>CommandReplyContext</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Saving is a chain: before-hook, server update, after-hook, then clearing Modified and
        ' syncing. Each step runs only when the previous one succeeded, and the first failing
        ' reply is returned.
        Dim UpdatedResult = Await BeforeUpdateUserCodeAsync()

        Dim IssueEventAttachmentProxy As DataProxy.IssueEventAttachmentProxy
        If UpdatedResult.Success = True Then
            ' The proxy is assigned only when the before-hook succeeds. UpdateLKDataAsync is
            ' reached only after every step succeeded, so it always receives the proxy created
            ' here.
            IssueEventAttachmentProxy = New DataProxy.IssueEventAttachmentProxy(UseMaster, False)
            UpdatedResult = Await IssueEventAttachmentProxy.UpdateIssueEventAttachmentModelAsync(ItemModel)
        End If


        If UpdatedResult.Success = True Then
            UpdatedResult = Await AfterUpdateUserCodeAsync()
        End If

        If UpdatedResult.Success = True Then
            ' Modified is cleared before the sync update runs, so the item reads as clean even
            ' while that update is still in progress.
            Modified = False

            Await UpdateLKDataAsync(IssueEventAttachmentProxy)


        End If

        Return UpdatedResult
    End Function

    ''' <summary>
    ''' Update any data that is linked to other tables (LK)
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueEventAttachmentProxy As DataProxy.IssueEventAttachmentProxy) As Task
        ' Update Local data (update Issue Event Attachment data)
        If ItemModel.WasAddedOrModified = True Then
            ' A fresh model is filled with the four fields, read through the properties. With
            ' ItemModel loaded, each getter returns the model's own value.
            Dim model = New Models.IssueEventAttachmentModel With {
                .AttachmentID = AttachmentID,
                .IssueEventID = IssueEventID,
                .AttachmentName = AttachmentName,
                .MediaType = MediaType
            }
            ' Added or modified items send this copy to UpdateIssueEventAttachmentToSyncAsync with
            ' True.
            Await IssueEventAttachmentProxy.UpdateIssueEventAttachmentToSyncAsync(True, model)
        ElseIf ItemModel.WasDeleted = True Then
            ' Deleted items send only their key. An item that is neither added, modified nor
            ' deleted produces no sync call.
            Await IssueEventAttachmentProxy.DeleteIssueEventAttachmentToSyncAsync(True, AttachmentID)
        End If

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This type has no lookups to load, so the flag is set and True is returned at once.
        LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Get the lookup data for the first key Issue Event Possible values in [tblIssueEvent] (Lookup from [tblIssueEvent].[IssueEventID])
    ''' </summary>
    ''' <returns></returns>
    Public Async Function EnsureIssueEventID_IssueEventLKLoadedAsync() As Task
        ' Get the linked table views model (view model is pre populated, from method calling this that has the correct object loaded)

        Dim LKData = Await IssueEventID_IssueEventLK.EnsureItemLoadedAsync(IssueEventID)
    End Function

    ''' <summary>
    ''' This is the cache for AttachmentURL. "" means no URL has been stored yet.
    ''' </summary>
    Private m_AttachmentURL As String = ""
    ''' <summary>
    ''' The URL of an image attachment.
    ''' The URL is loaded asynchronously on first use; Nothing is returned until it is available.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AttachmentURL As String
        Get

            Select Case MediaType

                ' Only these media types start a URL load. The match uses the file's string
                ' comparison setting, so any other spelling of a type falls through to Case Else.
                Case "image/JPEG",
                     "image/jpeg",
                     "image/png"

                    ' The cache check treats "" as not loaded. Because a failed fetch stores "",
                    ' every later read while the cache is empty starts another background fetch.
                    If m_AttachmentURL = "" Then
                        'Push to a thread - populate AttachmentURL asynchronously
                        Task.Run(Async Function()
                                     'Since this is an IO Operation and performance is important, ensure the UI thread is not used to load the data, therefore, call on a thread
                                     Dim vm As IssueEventAttachmentViewModel = Me
                                     ' The task is not awaited, so the getter returns Nothing at
                                     ' once. When the fetch completes it stores the URL and raises
                                     ' PropertyChanged, and bindings read the property again and
                                     ' get the cached value.
                                     vm.m_AttachmentURL = Await vm.GetAttachmentURLAsync()

                                     vm.RaisePropertyChanged("AttachmentURL")
                                 End Function)

                        'set to nothing
                        Return Nothing
                    Else
                        Return m_AttachmentURL
                    End If
                ' HEIC images return Nothing without starting a fetch, the same as every non-image
                ' type below.
                Case "image/heic"

                    Return Nothing
                Case Else

                    Return Nothing
            End Select

        End Get
    End Property

End Class
