' Loads the SMS rows to send for one contact activity and exposes each row as a bindable item view
' model. GetItemsAsync asks ContactActivityProxy for the rows, then LoadListAsync rebuilds VmList
' from the reply. Each row becomes an attached item, which adds itself to the collection in its
' constructor. The item properties read from and write to the wrapped model, and each field also
' has label, visibility and tooltip companions. Every setter flags the model, the item and, when
' attached, the collection as modified. The parent updateable and container view models are held
' on the collection, and items reach them through ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks

''' <summary>
''' Typed list of ContactActivity_SelectSMSToSendViewModel items. The parent references set here are
''' the ones every item returns from ParentUpdateableViewModel and ParentContainerViewModel.
''' </summary>
Public Class ContactActivity_SelectSMSToSendViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ContactActivity_SelectSMSToSendViewModel)

    ''' <summary>
    ''' Sets no parents and skips InitialiseViewModel and DefineMenuToolBar. The design-mode sample
    ''' property at the end of the file uses it to get an empty owner collection.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Constructor for a list hosted only by a container. Both updateable parents are cleared, and
    ''' the list is marked as not a dependancy view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)

        MyBase.New()

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        ' Only this constructor sets IsDependancyViewModel; the three-argument constructor leaves
        ' the base value as it is.
        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Parents are assigned before the base initialisation and toolbar setup are called.
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' Constructor for a list owned by an updateable view model. ParentViewModel is optional and
    ''' falls back to the owner.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' Example: New(ownerVm, containerVm) gives ParentViewModel = ownerVm. New(ownerVm,
        ' containerVm, otherVm) gives ParentViewModel = otherVm.
        If ParentViewModel Is Nothing Then

            Me.ParentViewModel = ParentUpdateableViewModel

        Else

            Me.ParentViewModel = ParentViewModel

        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Wraps an existing model in a new item and returns it. Because the item is created attached,
    ''' its constructor has already appended it to VmList. Unlike LoadListAsync, this does not call
    ''' InitialiseDataloadAsync, raise a list change or refresh the current record.
    ''' </summary>
    Public Function Add(ContactActivity_SelectSMSToSendModel As Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel) As ContactActivity_SelectSMSToSendViewModel

        Dim U As New ContactActivity_SelectSMSToSendViewModel(Me, True) With {
            .ItemModel = ContactActivity_SelectSMSToSendModel
        }

        Return U

    End Function

    ''' <summary>
    ''' Fetches the rows for the given contact activity key and loads them into this list. The raw
    ''' reply is returned even when it failed, so callers must check Success themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(ContactActivity As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel))

        ' UseMaster is passed through to the proxy unchanged.
        Dim ServerReply = Await (New DataProxy.ContactActivityProxy(UseMaster, False)).SelectSMSToSendAsync(ContactActivity)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Replaces the list contents with the reply's models, but only when the reply succeeded.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel)) As Task

        ' On a failed reply, VmList keeps its previous items untouched.
        If ServerReply.Success Then

            ' Cleared first because each new attached item appends itself to VmList, so old and
            ' new rows would otherwise mix.
            VmList.Clear()

            For Each B In ServerReply.ModelList

                ' The constructor adds the item to VmList before the With initializer sets
                ' ItemModel. Each item's data load is awaited before the next one is created, so
                ' VmList ends up in the same order as ModelList.
                Await (New ContactActivity_SelectSMSToSendViewModel(Me, True) With {
                                  .ItemModel = B
                              }).InitialiseDataloadAsync

            Next

            ' Raised once after the whole list is rebuilt, not once per item.
            RaisePropertyChanged("vmList")

        End If

        ' Runs whether or not the reply succeeded, so the current record is reset to the first
        ' item even when the old list was kept.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

    End Function

End Class

''' <summary>
''' Item view model for one SMS row. Every field is a pass-through to ItemModel and comes with
''' _Label, _Visible and _ToolTip companions that consult user-defined overrides first.
''' </summary>
Public Class ContactActivity_SelectSMSToSendViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It stays Nothing for items built in design
    ''' mode, because the constructor skips that assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ContactActivity_SelectSMSToSendViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Stored in ItemModelBase, so code that sets ItemModelBase directly, as the design-mode sample
    ''' does, is read back through this property.
    ''' </summary>
    Public Property ItemModel As Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblContactActivity", "ContactActivity")>
    Public Property ContactActivity As Guid
        Get

            ' In design mode the getter returns a fixed Guid without reading ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' An item with no model reads as Guid.Empty rather than throwing.
            If ItemModel Is Nothing Then

                Return System.Guid.Empty

            Else

                Return ItemModel.ContactActivity

            End If

        End Get
        Set(value As Guid)

            ' Writes are dropped silently while no model is assigned; nothing is flagged as
            ' modified.
            If ItemModel Is Nothing Then Exit Property

            ' The previous value is captured before ChangePropertyValue writes the new one, so
            ' PropertyModified can receive the old value.
            Dim CurrentValue = ItemModel.ContactActivity

            ' The change notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then

                RaisePropertyChanged("ContactActivity")

            End If

            ' These flags are set even when ChangePropertyValue returned False, so assigning the
            ' value a field already holds still marks the model, the item and an attached
            ' collection as modified.
            ItemModel.MarkAsModified()

            ' A detached item changes only its own state; the collection's Modified flag is left
            ' alone.
            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("ContactActivity", CurrentValue, True)

        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills FieldCaption when it returns True. Otherwise the language lookup for
    ''' the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("ContactActivity", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If

            Return FieldCaption

        End Get
    End Property

    ''' <summary>
    ''' Maps the user visibility check to a Boolean. For this Guid field, VisibleOnContent returns
    ''' True in both branches, so only VisibleNever and unrecognised values hide it.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("ContactActivity")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then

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
    ''' An empty user-defined tooltip falls back to a fixed English prompt naming the field.
    ''' </summary>
    Public ReadOnly Property ContactActivity_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("ContactActivity")

            If ToolTip = "" Then

                Return "Enter ContactActivity"

            Else

                Return ToolTip

            End If
        End Get
    End Property

    ''' <summary>
    ''' Same getter and setter pattern as ContactActivity, bound to the model's ContactActivityItem
    ''' key.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivityItem")>
    Public Property ContactActivityItem As Guid
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then

                Return System.Guid.Empty

            Else

                Return ItemModel.ContactActivityItem

            End If

        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Exit Property

            Dim CurrentValue = ItemModel.ContactActivityItem

            If ChangePropertyValue(ItemModel.ContactActivityItem, value, "ContactActivityItem") Then

                RaisePropertyChanged("ContactActivityItem")

            End If

            ItemModel.MarkAsModified()

            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("ContactActivityItem", CurrentValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactActivityItem_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("ContactActivityItem", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If

            Return FieldCaption

        End Get
    End Property

    ''' <summary>
    ''' As with ContactActivity, VisibleOnContent never hides this Guid field.
    ''' </summary>
    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("ContactActivityItem")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then

                        Return True

                    Else


                        Return True

                    End If


                Case Else

                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property ContactActivityItem_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("ContactActivityItem")

            If ToolTip = "" Then

                Return "Enter ContactActivityItem"

            Else

                Return ToolTip

            End If
        End Get
    End Property

    ''' <summary>
    ''' The string fields below add two rules: a setter ignores Nothing, and visibility can depend
    ''' on content.
    ''' </summary>
    <VSEditor("tblContactActivity", "PlainContent", MaxLength:=10000)>
    Public Property PlainContent As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(PlainContent Value)"
            End If

            If ItemModel Is Nothing Then
                ' With no model, the getter returns Nothing rather than an empty string.
                Return Nothing
            Else
                Return ItemModel.PlainContent
            End If

        End Get
        Set(value As String)

            ' Assigning Nothing is ignored, so a field cannot be cleared to Nothing through this
            ' property, while "" is accepted and stored.
            If value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim CurrentValue = ItemModel.PlainContent

            If ChangePropertyValue(ItemModel.PlainContent, value, "PlainContent") Then

                RaisePropertyChanged("PlainContent")

            End If

            ItemModel.MarkAsModified()

            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("PlainContent", CurrentValue, True)

        End Set
    End Property

    Public ReadOnly Property PlainContent_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("PlainContent", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            End If

            Return FieldCaption

        End Get
    End Property

    Public ReadOnly Property PlainContent_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("PlainContent")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode an empty field is hidden. Because VB string equality treats
                        ' Nothing as "", a field that is Nothing, or an item with no model, is
                        ' hidden too.
                        If PlainContent = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else

                        ' Outside view mode the field is shown even when it is empty.
                        Return True

                    End If


                Case Else

                    Return False

            End Select


        End Get
    End Property

    Public ReadOnly Property PlainContent_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("PlainContent")

            If ToolTip = "" Then

                Return "Enter PlainContent"

            Else

                Return ToolTip

            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PlainContent, including the rule that setting Nothing is ignored.
    ''' </summary>
    <VSEditor("tblContactActivity", "SubstitutionTags", MaxLength:=10000)>
    Public Property SubstitutionTags As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(SubstitutionTags Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.SubstitutionTags
            End If

        End Get
        Set(value As String)

            If value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim CurrentValue = ItemModel.SubstitutionTags

            If ChangePropertyValue(ItemModel.SubstitutionTags, value, "SubstitutionTags") Then

                RaisePropertyChanged("SubstitutionTags")

            End If

            ItemModel.MarkAsModified()

            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("SubstitutionTags", CurrentValue, True)

        End Set
    End Property

    Public ReadOnly Property SubstitutionTags_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("SubstitutionTags", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If

            Return FieldCaption

        End Get
    End Property

    Public ReadOnly Property SubstitutionTags_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("SubstitutionTags")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Example: in view mode, SubstitutionTags = "" or Nothing gives False, and
                        ' SubstitutionTags = "x" gives True.
                        If SubstitutionTags = "" Then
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

    Public ReadOnly Property SubstitutionTags_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("SubstitutionTags")

            If ToolTip = "" Then

                Return "Enter SubstitutionTags"

            Else

                Return ToolTip

            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PlainContent, bound to the model's SubstitutionValues.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public Property SubstitutionValues As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(SubstitutionValues Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.SubstitutionValues
            End If

        End Get
        Set(value As String)

            If value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim CurrentValue = ItemModel.SubstitutionValues

            If ChangePropertyValue(ItemModel.SubstitutionValues, value, "SubstitutionValues") Then

                RaisePropertyChanged("SubstitutionValues")

            End If

            ItemModel.MarkAsModified()

            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("SubstitutionValues", CurrentValue, True)

        End Set
    End Property

    Public ReadOnly Property SubstitutionValues_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("SubstitutionValues", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            End If

            Return FieldCaption

        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("SubstitutionValues")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Same empty-content rule: hidden in view mode when empty or Nothing,
                        ' shown otherwise.
                        If SubstitutionValues = "" Then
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

    Public ReadOnly Property SubstitutionValues_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("SubstitutionValues")

            If ToolTip = "" Then

                Return "Enter SubstitutionValues"

            Else

                Return ToolTip

            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PlainContent, bound to the model's ToAddress.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public Property ToAddress As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ToAddress Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ToAddress
            End If

        End Get
        Set(value As String)

            If value Is Nothing Then Exit Property

            If ItemModel Is Nothing Then Exit Property

            Dim CurrentValue = ItemModel.ToAddress

            If ChangePropertyValue(ItemModel.ToAddress, value, "ToAddress") Then

                RaisePropertyChanged("ToAddress")

            End If

            ItemModel.MarkAsModified()

            If Attached Then

                ParentCollection.Modified = True

            End If

            Modified = True

            MyBase.PropertyModified("ToAddress", CurrentValue, True)

        End Set
    End Property

    Public ReadOnly Property ToAddress_Label As String
        Get

            Dim FieldCaption As String = ""

            If UserGetLabelDsc("ToAddress", FieldCaption) = False Then

                FieldCaption = XperiosLanguage.GetLanguageString("ToAddress", "To Address")
            End If

            Return FieldCaption

        End Get
    End Property

    Public ReadOnly Property ToAddress_Visible As Boolean
        Get

            Dim CheckValue = UserCodeCheckVisibility("ToAddress")

            Select Case CheckValue

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnContent
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode a row with no ToAddress hides this field; in other modes it
                        ' is always shown.
                        If ToAddress = "" Then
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

    Public ReadOnly Property ToAddress_ToolTip As String
        Get

            Dim ToolTip As String = UserDefinedToolTip("ToAddress")

            If ToolTip = "" Then

                Return "Enter ToAddress"

            Else

                Return ToolTip

            End If
        End Get
    End Property


    ''' <summary>
    ''' Read from the owning collection; Nothing when the item has no collection, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get

            If ParentCollection Is Nothing Then

                Return Nothing

            Else

                Return ParentCollection.ParentUpdateableViewModel

            End If

        End Get
    End Property

    ''' <summary>
    ''' Read from the owning collection, so every item in one list shares the same container.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get

            If ParentCollection Is Nothing Then

                Return Nothing

            Else

                Return ParentCollection.ParentContainerViewModel

            End If

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Links the item to its collection and, when Attach is True, appends it to VmList at once.
    ''' Callers set ItemModel only afterwards, through a With initializer.
    ''' </summary>
    Public Sub New(ParentCollection As ContactActivity_SelectSMSToSendViewModelCollection, Attach As Boolean)

        MyBase.New()

        ' In design mode no collection link is made and nothing is appended, so ParentCollection
        ' stays Nothing.
        If Bootstrapper.IsDesignMode = False Then

            ParentListCollection = ParentCollection

            Me.Attached = Attach

            If Attach Then

                ' Appended before ItemModel is assigned, so the list briefly holds an item whose
                ' fields read as empty.
                Me.ParentCollection.VmList.Add(Me)

            End If

        End If

        ' This value is set in every mode, before the base initialisation runs.
        ItemTypeDsc = "ContactActivity_SelectSMSToSends"

        InitialiseViewModel()
        DefineMenuToolBar()


    End Sub


    ''' <summary>
    ''' Sample item for designers. It builds an item against a fresh, parentless collection and
    ''' gives it a new, empty model through ItemModelBase.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivity_SelectSMSToSendViewModel_DesignMode As ContactActivity_SelectSMSToSendViewModel
        Get

            ' Outside design mode, this adds the sample to the throwaway collection's VmList; in
            ' design mode the constructor skips that step.
            Dim U As New ContactActivity_SelectSMSToSendViewModel(New ContactActivity_SelectSMSToSendViewModelCollection(), True)

            Dim UModel As New Tortenix.Xperios.Models.ContactActivity_SelectSMSToSendModel()

            U.ItemModelBase = UModel

            Return U

        End Get
    End Property


End Class
