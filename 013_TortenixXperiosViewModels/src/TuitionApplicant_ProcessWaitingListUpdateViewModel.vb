Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Holds one item viewmodel per model the server returns after moving a tuition applicant's
''' waiting-list status to a new value.
''' </summary>
Public Class TuitionApplicant_ProcessWaitingListUpdateViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_ProcessWaitingListUpdateViewModel)

#Region " Constructor "

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'Now set this viewmodel's parents
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' Only this constructor sets IsDependancyViewModel explicitly; the other constructors
        ' leave it at its inherited value.
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Initalise a new instance of the collection container.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        'Now set this viewmodel's parents
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Page Life Cycle "

#End Region

#Region " Properties "

#End Region

#Region " Methods - Add "

    ''' <summary>
    ''' Add a TuitionApplicant_ProcessWaitingListUpdateModel model on the client by adding it to the in memory collection.
    ''' </summary>
    ''' <param name="TuitionApplicant_ProcessWaitingListUpdateModel">The TuitionApplicant_ProcessWaitingListUpdateModel to add to the client</param>
    ''' <returns>TuitionApplicant_ProcessWaitingListUpdateViewModel</returns>
    Public Function Add(ByVal TuitionApplicant_ProcessWaitingListUpdateModel As TuitionApplicant_ProcessWaitingListUpdateModel) As TuitionApplicant_ProcessWaitingListUpdateViewModel
        ' The constructor with Attach True already adds the item to VmList, so Add must not
        ' add it again. The With initializer runs after the constructor, so the model is not
        ' yet set during construction. Unlike LoadListAsync, this path does not await
        ' InitialiseDataloadAsync.
        Dim mTuitionApplicant_ProcessWaitingListUpdate = New TuitionApplicant_ProcessWaitingListUpdateViewModel(Me, True) With {.ItemModel = TuitionApplicant_ProcessWaitingListUpdateModel}
        Return mTuitionApplicant_ProcessWaitingListUpdate
    End Function

#End Region

#Region " Methods - Get Items "

    ''' <summary>
    ''' Proxy exceptions are not caught here and reach the caller. The reply is returned even
    ''' when Success is False, so the caller must check it.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TuitionAppicant As Guid, ByVal NewStatus As String) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_ProcessWaitingListUpdateModel))
        'Setup the collection return object (exception will be thrown by calling function)
        Dim mServerReply = Await New DataProxy.TuitionApplicantProxy(Me.UseMaster, False).ProcessWaitingListUpdateAsync(TuitionAppicant, NewStatus)
        'Populate the list first if required and if successful
        Await LoadListAsync(mServerReply)
        Return mServerReply
    End Function
    ''' <summary>
    ''' On failure the existing VmList is left untouched. On success it is rebuilt from scratch,
    ''' and an empty ModelList leaves it empty.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_ProcessWaitingListUpdateModel)) As Task
        'Is the return code successfully
        If ServerReply.Success Then
            'Clear the viewmodel collection.
            Me.VmList.Clear()
            ' Each item attaches itself in its constructor, and each data load is awaited in
            ' turn, so VmList keeps the server's order.
            For Each mModel In ServerReply.ModelList
                'Create a new view model sink to the collection view model.
                Await New TuitionApplicant_ProcessWaitingListUpdateViewModel(Me, True) With {.ItemModel = mModel}.InitialiseDataloadAsync
            Next
            'Notify the collection list model has changed
            Me.RaisePropertyChanged("vmList")
        End If
        'Always ensure the current record is refreshed, regardless of return code.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ActiveRecord)
    End Function

#End Region

End Class

Public Class TuitionApplicant_ProcessWaitingListUpdateViewModel
    Inherits ListItemBaseViewModel

#Region " Constructor "

    ''' <summary>
    ''' Creates a new instance of the class using the viewmodel's parent collection (all necessary parent viewmodels are derived this way). All new viewmodels should sink to the parent's collection
    ''' </summary>
    ''' <param name="ParentCollection">The parent collection of this item viewmodel</param>
    ''' <param name="Attach">Indicates if the viewmodel should add itself to the parent collection</param>
    ''' <remarks>
    ''' This constructor does not perform any database actions, therefore no exceptions should be thrown.
    ''' </remarks>
    Public Sub New(ByVal ParentCollection As TuitionApplicant_ProcessWaitingListUpdateViewModelCollection, ByVal Attach As Boolean)
        ' In design mode there is no parent and the item is never added to a collection,
        ' whatever Attach says.
        If Not Bootstrapper.IsDesignMode Then
            'VmListParent passed, set the base list parent.
            MyBase.ParentListCollection = ParentCollection
            'Indicate the attachment status of this viewmodel
            Me.Attached = Attach
            'If attaching then add the new viewmodel to the parent collection
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set in every mode, before the base initialisation calls run.
        Me.ItemTypeDsc = "TuitionApplicant_ProcessWaitingListUpdates"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Page Life Cycle "

#End Region

#Region " Properties "
    Public ReadOnly Property ParentCollection As TuitionApplicant_ProcessWaitingListUpdateViewModelCollection
        Get
            ' Throws InvalidCastException if the base parent is some other collection type; a
            ' missing parent comes back as Nothing.
            Return DirectCast(ParentListCollection, TuitionApplicant_ProcessWaitingListUpdateViewModelCollection)
        End Get
    End Property
    Public Overloads Property ItemModel() As TuitionApplicant_ProcessWaitingListUpdateModel
        Get
            Return DirectCast(ItemModelBase, TuitionApplicant_ProcessWaitingListUpdateModel)
        End Get
        Set(ByVal value As TuitionApplicant_ProcessWaitingListUpdateModel)
            ItemModelBase = value
        End Set
    End Property

#Region " ItemModel ReturnCode Property "

    ''' <summary>
    ''' Gets/Sets the ReturnCode Property
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks>This value is obtained from the Returncode model property</remarks>
    <VSEditor("", "ReturnCode")>
    Public Property ReturnCode As Integer
        Get
            ' Design mode returns a fixed 1 so the designer has a non-empty value to show.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReturnCode
            Else
                ' Nothing converts to 0 for an Integer, so "no model" and a return code of 0
                ' look the same.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            'Get the current property value (through model if it exists)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change so PropertyModified receives
                ' both old and new values.
                Dim oldReturnCode = ItemModel.ReturnCode
                ' Only the change notification depends on the value actually changing. The
                ' modified flags below are set even when the same value is assigned.
                If ChangePropertyValue(Of Integer)(ItemModel.ReturnCode, value, "ReturnCode") Then RaisePropertyChanged("ReturnCode")
                ItemModel.MarkAsModified()
                ' A detached item does not mark its collection as modified.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ReturnCode", oldReturnCode, True)
            End If
        End Set
    End Property
    ReadOnly Property ReturnCode_Label As String
        Get
            'Set the default label value (this can be captured as a user code - must be a function with this defined name)
            Dim mReturnCode_Label As String = ""
            ' A user-code label wins; otherwise the language string is used, with "Return
            ' Code" as its default.
            If Not UserGetLabelDsc("ReturnCode", mReturnCode_Label) Then
                mReturnCode_Label = XperiosLanguage.GetLanguageString("ReturnCode", "Return Code")
            End If
            Return mReturnCode_Label
        End Get
    End Property
    ReadOnly Property ReturnCode_Visible As Boolean
        Get
            ' User overrides take precedence over view-mode rules. Any unrecognised result
            ' hides the field.
            Select Case UserCodeCheckVisibility("ReturnCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserOverideHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserOverideShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOveride
                    'Now process each view mode and indicate visibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            'Show the property if it is not empty
                            If ReturnCode = Nothing Then Return False Else Return True
                        Case Else
                            'Show the property
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ReturnCode_ToolTip As String
        Get
            Dim mToolTip As String = UserDefinedToolTip("ReturnCode")
            ' An empty user-defined tooltip falls back to the built-in text.
            If mToolTip = "" Then
                mToolTip = "Enter ReturnCode"
            End If
            Return mToolTip
        End Get
    End Property

#End Region

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Parents come only from the owning collection; an item with no collection has no
            ' parents.
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " Declarations "

#End Region

#Region " Shared Properties "

    ''' <summary>
    ''' Returns an in-memory object for use of controls in the Form designer
    ''' </summary>
    ''' <value></value>
    ''' <returns>TuitionApplicant_ProcessWaitingListUpdateViewModel</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property TuitionApplicant_ProcessWaitingListUpdateViewModel_DesignMode() As TuitionApplicant_ProcessWaitingListUpdateViewModel
        Get
            ' In design mode the constructor ignores the new collection, so this instance has
            ' no parent. Outside design mode it attaches to a fresh collection.
            Dim mTuitionApplicant_ProcessWaitingListUpdate = New TuitionApplicant_ProcessWaitingListUpdateViewModel(New TuitionApplicant_ProcessWaitingListUpdateViewModelCollection(), True)
            Dim mTuitionApplicant_ProcessWaitingListUpdateModel As New TuitionApplicant_ProcessWaitingListUpdateModel
            mTuitionApplicant_ProcessWaitingListUpdate.ItemModelBase = mTuitionApplicant_ProcessWaitingListUpdateModel
            Return mTuitionApplicant_ProcessWaitingListUpdate
        End Get
    End Property

#End Region

End Class
