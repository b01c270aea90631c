' Wraps one contact activity attachment record for data binding. Each bound field has a value
' property plus `_Label`, `_Visible` and `_ToolTip` companions. Reads come from the loaded
' ItemModel, or from the lookup view model when no model is loaded. Every setter writes into
' ItemModel, marks the model and the view model modified, flags the parent collection when
' attached, and passes the old value to PropertyModified. The binary Attachment is fetched lazily
' in a separate server call the first time it is read on a stored record. GetItem loads the record
' through the data proxy, and Save runs validation, user hooks and the update, then pushes a copy
' to the sync store.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' An instance can stand alone or sit inside a ContactActivityAttachmentViewModelCollection. When
''' it is attached, every edit also flags that collection as modified.
''' </summary>
Public Class ContactActivityAttachmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "View Model Support Code - Not for User Modification"
    ''' <summary>
    ''' Backing field for ParentCollection. The setter below mirrors it into the base class's
    ''' ParentListCollection.
    ''' </summary>
    Private m_ParentCollection As ContactActivityAttachmentViewModelCollection
    Public Property ParentCollection() As ContactActivityAttachmentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As ContactActivityAttachmentViewModelCollection)
            ' The notification and the base ParentListCollection update happen only when
            ' ChangePropertyValue reports a change. This keeps the two references pointing at the
            ' same collection.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives a typed view of the base ItemModelBase. CType throws an InvalidCastException if the
    ''' base holds a model of another incompatible type.
    ''' </summary>
    Public Shadows Property ItemModel() As ContactActivityAttachmentModel
        Get
            Return CType(MyBase.ItemModelBase, ContactActivityAttachmentModel)
        End Get
        Set(ByVal value As ContactActivityAttachmentModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Declaration of Properties and Methods"

    <VSEditor("tblContactActivityAttachment", "ContactActivityAttachment")> _
    Public Property [ContactActivityAttachment]() As Guid
        Get
            ' Values come from three sources in order: a fixed design-time value, the loaded
            ' ItemModel, then the lookup view model. When none of these applies, Nothing is
            ' returned.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactActivityAttachment
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    ' The lookup row stores this key under the column name "ID", not under the
                    ' property name.
                    Return LKContactActivityAttachmentViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the change so PropertyModified can receive it.
            ' Setters dereference ItemModel directly, so a model must be loaded or assigned before
            ' any field is set.
            Dim CurrentValue As Guid = ItemModel.ContactActivityAttachment
            If ChangePropertyValue(ItemModel.ContactActivityAttachment, value, "ContactActivityAttachment") Then
                RaisePropertyChanged("ContactActivityAttachment")
            End If
            ' The modified flags are set even when ChangePropertyValue reports no change.
            ' Assigning the same value again still marks the record dirty.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection. A detached item records the
            ' change on itself alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("ContactActivityAttachment", CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactActivityAttachment_Label() As String
        Get
            Dim Lab As String = ""
            ' UserGetLabelDsc fills Lab and returns True when a user override exists. Otherwise
            ' the text service supplies the label, with the English text as its default.
            If Not UserGetLabelDsc("ContactActivityAttachment", Lab) Then
                Lab = EnsembleViewModel.GetTextString("ContactActivityAttachment", "Contact Activity Attachment")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property ContactActivityAttachment_Visible() As Boolean
        Get
            ' User code decides first: Hide and Show are final, and Default falls back to the view
            ' mode rules. Any other enum value hides the field.
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactActivityAttachment")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactActivityAttachment_ToolTip() As String
        Get
            ' When user code returns no tooltip, a generic prompt naming the field is used
            ' instead.
            Dim strToolTip As String = UserDefinedToolTip("ContactActivityAttachment")
            If strToolTip = "" Then strToolTip = "Enter ContactActivityAttachment"
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblContactActivityAttachment", "AttachmentName", MaxLength:=512)> _
    Public Property [AttachmentName]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AttachmentName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AttachmentName
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    Return LKContactActivityAttachmentViewModel.GetValue(Of String)("AttachmentName")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' The string setters ignore Nothing, so binding cannot set the field to Nothing. In
            ' that case no flags change and PropertyModified is not called.
            If value IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.AttachmentName
                If ChangePropertyValue(ItemModel.AttachmentName, value, "AttachmentName") Then
                    RaisePropertyChanged("AttachmentName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("AttachmentName", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AttachmentName_Label() As String
        Get
            Dim Lab As String = ""
            If Not UserGetLabelDsc("AttachmentName", Lab) Then
                Lab = EnsembleViewModel.GetTextString("AttachmentName", "Attachment Name")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property AttachmentName_Visible() As Boolean
        Get
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AttachmentName")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' In display mode an empty name hides the field. VB's = operator
                            ' treats Nothing as equal to an empty string, so a missing name hides
                            ' it too. In edit modes the field always shows.
                            If AttachmentName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AttachmentName_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AttachmentName")
            If strToolTip = "" Then strToolTip = "Enter AttachmentName"
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblContactActivityAttachment", "Attachment")> _
    Public Property [Attachment]() As Byte()
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            ElseIf ItemModel IsNot Nothing Then
                ' Lazy load: bytes are fetched only for records that are not in the Added state,
                ' and only when no finished or in-flight read is recorded. ReadAttachment is not
                ' awaited, so this call returns whatever ItemModel.Attachment holds now. The
                ' loaded bytes arrive later through PropertyChanged.
                If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso ItemModel.Attachment_Read = False AndAlso ItemModel.Attachment_Reading = False Then
                    ReadAttachment()
                End If
                Return ItemModel.Attachment
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    Return LKContactActivityAttachmentViewModel.GetValue(Of Byte())("Attachment")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte())
            ' Unlike the string setters, this setter accepts Nothing and stores it in place of the
            ' current bytes.
            Dim CurrentValue As Byte() = ItemModel.Attachment
            If ChangePropertyValue(ItemModel.Attachment, value, "Attachment") Then
                RaisePropertyChanged("Attachment")
            End If
            ' Attachment_Modified flags the binary field on its own, apart from the general
            ' MarkAsModified state. This is the one setter that sets it.
            ItemModel.Attachment_Modified = True
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Byte())("Attachment", CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property Attachment_Label() As String
        Get
            Dim Lab As String = ""
            If Not UserGetLabelDsc("Attachment", Lab) Then
                Lab = EnsembleViewModel.GetTextString("Attachment", "Attachment")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property Attachment_Visible() As Boolean
        Get
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Attachment")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Attachment_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Attachment")
            If strToolTip = "" Then strToolTip = "Enter Attachment"
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblContactActivityAttachment", "ContactActivity")> _
    Public Property [ContactActivity]() As Guid
        Get
            ' ContactActivity follows the same three-source read order as the key property, using
            ' the lookup column "ContactActivity".
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactActivity
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    Return LKContactActivityAttachmentViewModel.GetValue(Of Guid)("ContactActivity")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim CurrentValue As Guid = ItemModel.ContactActivity
            If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
                RaisePropertyChanged("ContactActivity")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified(Of Guid)("ContactActivity", CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactActivity_Label() As String
        Get
            Dim Lab As String = ""
            If Not UserGetLabelDsc("ContactActivity", Lab) Then
                Lab = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property ContactActivity_Visible() As Boolean
        Get
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactActivity")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactActivity_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ContactActivity")
            If strToolTip = "" Then strToolTip = "Enter ContactActivity"
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text. Otherwise the one-letter code is mapped:
    ''' "I" gives "Inline" and "A" gives "Attachment". Any other code, or Nothing, gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Disposition_Formatted As String
        Get

            Dim Result As String = ""
            If UserGetFormattedValue("Disposition", Result) = False Then
                If Disposition Is Nothing Then
                    Result = ""
                Else
                    Select Case Disposition
                        Case "A"
                            Result = "Attachment"

                        Case "I"
                            Result = "Inline"

                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get

    End Property

    <VSEditor("tblContactActivityAttachment", "Disposition", MaxLength:=1)> _
    Public Property [Disposition]() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time value "A" makes Disposition_Formatted show "Attachment" in the
                ' designer.
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Disposition
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    Return LKContactActivityAttachmentViewModel.GetValue(Of String)("Disposition")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' As with the other string setters, Nothing is ignored here. The field cannot be
            ' cleared to Nothing, only set to another string.
            If value IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.Disposition
                If ChangePropertyValue(ItemModel.Disposition, value, "Disposition") Then
                    RaisePropertyChanged("Disposition")
                    ' Disposition_Formatted is derived from Disposition, so it is notified
                    ' alongside it and bound display text stays current.
                    RaisePropertyChanged("Disposition_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("Disposition", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Disposition_Label() As String
        Get
            Dim Lab As String = ""
            If Not UserGetLabelDsc("Disposition", Lab) Then
                Lab = EnsembleViewModel.GetTextString("Disposition", "Disposition")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property Disposition_Visible() As Boolean
        Get
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Disposition")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Display mode hides an empty or missing code. Note that an unknown
                            ' code still shows here, even though its formatted text is empty.
                            If Disposition = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Disposition_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Disposition")
            If strToolTip = "" Then strToolTip = "Enter Disposition"
            Return strToolTip
        End Get
    End Property

    <VSEditor("tblContactActivityAttachment", "AttachmentType", MaxLength:=50)> _
    Public Property [AttachmentType]() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AttachmentType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AttachmentType
            Else
                If LKContactActivityAttachmentViewModel IsNot Nothing Then
                    Return LKContactActivityAttachmentViewModel.GetValue(Of String)("AttachmentType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.AttachmentType
                If ChangePropertyValue(ItemModel.AttachmentType, value, "AttachmentType") Then
                    RaisePropertyChanged("AttachmentType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of String)("AttachmentType", CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AttachmentType_Label() As String
        Get
            Dim Lab As String = ""
            If Not UserGetLabelDsc("AttachmentType", Lab) Then
                Lab = EnsembleViewModel.GetTextString("AttachmentType", "Attachment Type")
            End If
            Return Lab
        End Get
    End Property
    Public ReadOnly Property AttachmentType_Visible() As Boolean
        Get
            Dim IsVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AttachmentType")
            Select Case IsVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Same display-mode rule as AttachmentName: an empty or Nothing type
                            ' hides the field, while edit modes always show it.
                            If AttachmentType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AttachmentType_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AttachmentType")
            If strToolTip = "" Then strToolTip = "Enter AttachmentType"
            Return strToolTip
        End Get
    End Property

#End Region

#Region "Management of Form Size"


    ''' <summary>
    ''' A positive width from user code wins, and zero or negative falls back to 800. For example,
    ''' UserGetFormWidth returning 0 gives 800, and returning 1024 gives 1024. The user method is
    ''' called twice when it wins.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as FormWidth, with 380 as the fallback. A user height of -5 gives 380.
    ''' </summary>
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 380
            End If
        End Get
    End Property

#End Region

#End Region

#Region "Lookup ViewModel Support Code - Not for User Modification"

    Private Property vmLK() As ObservableCollection(Of ILKContactActivityAttachmentViewModel)

    ''' <summary>
    ''' Casts the base class's LKViewModel, which InitLookupViewModel fills with a
    ''' LKContactActivityAttachmentViewModel. The field getters read from it whenever ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKContactActivityAttachmentViewModel() As LKContactActivityAttachmentViewModel
        Get
            Return CType(LKViewModel, LKContactActivityAttachmentViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors pass through the owning collection. They return Nothing for an item
    ''' created without one.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Initialization Methods for View Model - Not for User Modification"

    ''' <summary>
    ''' ParentCollection is assigned first because the attach step dereferences it. Passing Nothing
    ''' with Attach set to True fails at that step. ViewModelInitialisation runs last, after
    ''' attachment.
    ''' </summary>
    Public Sub New(ParentCollection As ContactActivityAttachmentViewModelCollection, Attach As Boolean)

        ' Assigning through the property, not the field, also sets the base ParentListCollection.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ' Attaching adds the item to the collection's vmList here in the constructor, so the
            ' caller does not need to add it.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "ContactActivityAttachments"

        ' The menu toolbar is built only at runtime and skipped in the designer.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

    End Sub

    ''' <summary>
    ''' This entity has no linked tables. GetItem still calls this hook after each successful load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Protected Overrides Sub InitLookupViewModel()

        ' Each item gets its own lookup view model with a new, empty lookup model.
        Dim vm As New LKContactActivityAttachmentViewModel()
        vm.LKContactActivityAttachmentModel = New LKContactActivityAttachmentModel()
        LKViewModel = vm

    End Sub

    Public Shared ReadOnly Property ContactActivityAttachmentViewModel_DesignMode As ContactActivityAttachmentViewModel
        Get
            ' The design-time instance is attached to a fresh collection and given an empty model,
            ' so bindings and setters have a model to work on.
            Dim vm As New ContactActivityAttachmentViewModel(New ContactActivityAttachmentViewModelCollection, True)
            vm.ItemModelBase = New ContactActivityAttachmentModel()
            Return vm
        End Get
    End Property

#End Region

#Region "General Methods"

    ''' <summary>
    ''' This is an Async Sub, so callers cannot await it. The Attachment getter relies on the
    ''' Attachment_Reading flag, set before the first await, to avoid starting a second read while
    ''' this one is pending.
    ''' </summary>
    Private Async Sub ReadAttachment()
        ItemModel.Attachment_Reading = True
        Dim MdsS = New DataProxy.ContactActivityAttachmentProxy()
        Dim RC = Await MdsS.GetContactActivityAttachmentAttachmentAsync([ContactActivityAttachment], False)
        ' On success the read is recorded, the bytes are stored and bindings are notified.
        ' PropertyModified receives False because loaded bytes are not a user edit.
        If RC.Success Then
            ItemModel.Attachment_Read = True
            ItemModel.Attachment = RC.ReplyObject
            RaisePropertyChanged("Attachment")
            RaisePropertyChanged("Attachment_Visible")
            PropertyModified(Of String)("Attachment", "", False)
        Else
            ' On failure Attachment_Read stays False, so the next access to the getter tries the
            ' read again.
            DisplayErrorMessage("Get ContactActivityAttachment Attachment", RC.ErrorContext, Nothing)
        End If
        ' The in-flight flag is cleared on both the success and failure paths.
        ItemModel.Attachment_Reading = False
    End Sub

#End Region

#Region "Standard Entity Methods (GetItem,Update,Delete)"

    ''' <summary>
    ''' Get an existing ContactActivityAttachment based on the primary key ID field
    ''' </summary>
    ''' <param name="ID">The ID of the ContactActivityAttachment to be fetched</param>
    ''' <returns>Success of operation in ServerReplyContext</returns>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stores the key on the instance, then delegates to the overload that reads Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Get an existing ContactActivityAttachment based on the primary key ID field
    ''' </summary>
    ''' <returns>Success of operation in ServerReplyContext</returns>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the early return, so it is kept even when no load follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        'Return Success if Update Not Required
        If UpdateRequired() = False Then
            ' When no reload is needed, a new ServerReplyContext is returned without calling the
            ' server.
            Return New ServerReplyContext()
        End If

        ' Only a standalone item loads lookups here. An item inside a collection skips this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()
        Dim MdsS = New DataProxy.ContactActivityAttachmentProxy()

        Dim RC = Await MdsS.GetContactActivityAttachmentAsync([ID], False)
        If RC.Success Then
            ' A successful call with no model means the ID was not found. The reply is turned into
            ' a failure carrying a not-found message with the ID.
            If RC.Model Is Nothing Then
                RC.ResultInformation = ""
                RC.Success = False
                RC.ErrorContext = New ErrorContext($"ContactActivityAttachment with ID {[ID]} not found", "", "")
                Return RC.ToServerReplyContext()
            Else
                ' Order matters here: the model is replaced, linked tables and the user hook run,
                ' and bindings are notified. Modified is cleared last so the freshly loaded record
                ' does not read as dirty.
                ItemModel = RC.Model
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")
                Modified = False
            End If
        End If
        ' A failed server reply is returned as is, and the current ItemModel is left in place.
        Return RC.ToServerReplyContext()

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each step runs only if the previous one succeeded: validation, the before-update hook,
        ' the server update, then the after-update hook. The RC returned comes from the first
        ' failing step, or from the last step when all succeed.
        Dim RC As ServerReplyContext = OKToSave()
        If RC.Success Then
            RC = Await BeforeUpdateUserCode()
            If RC.Success Then
                Dim MdsS = New DataProxy.ContactActivityAttachmentProxy()
                RC = Await MdsS.UpdateContactActivityAttachmentAsync(ItemModel, False)
                If RC.Success Then
                    RC = Await AfterUpdateUserCode()
                    If RC.Success Then
                        ' Modified is cleared before the sync push. The outcome of the sync push
                        ' does not change the returned RC.
                        Modified = False
                        Await UpdateLKData(MdsS)
                    End If
                End If
            End If
        End If
        Return RC
    End Function

    Public Async Function UpdateLKData(ContactActivityAttachmentProxy As DataProxy.ContactActivityAttachmentProxy) As Task

        ' The sync copy is built from the view model's properties. Reading Me.[Attachment] goes
        ' through its getter, which may start a lazy read and supplies the bytes currently held in
        ' ItemModel.
        If ItemModel.WasAddedOrModified Then
            Dim ContactActivityAttachmentSync As New syncContactActivityAttachmentModel With {
                     .[ContactActivityAttachment] = Me.[ContactActivityAttachment],
                     .[AttachmentName] = Me.[AttachmentName],
                     .[Attachment] = Me.[Attachment],
                     .[ContactActivity] = Me.[ContactActivity],
                     .[Disposition] = Me.[Disposition],
                     .[AttachmentType] = Me.[AttachmentType]
            }


            Await ContactActivityAttachmentProxy.UpdateContactActivityAttachmentToSyncAsync(True, ContactActivityAttachmentSync, False)
        ElseIf ItemModel.WasDeleted Then
            ' A deleted record sends only its key to the sync store. A record that is neither
            ' added, modified nor deleted sends nothing.
            Await ContactActivityAttachmentProxy.DeleteContactActivityAttachmentToSyncAsync(True, Me.ContactActivityAttachment, False)
        End If
    End Function

    ''' <summary>
    ''' Load any Lookup Tables in this method for rapid access at the View
    ''' </summary>
    ''' <returns>Boolean to indicate if Look ups Loaded Successfully</returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookup tables to load, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
