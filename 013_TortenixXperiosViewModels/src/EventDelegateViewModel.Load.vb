Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What the delegate's load and save (EventDelegateViewModel.3) go through.
''' </summary>
Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' The activity's type as GetItemAsync (.3) reads it: the name ActivityType gives, with the
    ''' kind it stands for (Id). Bindings read the base's ActivityType.
    ''' </summary>
    Private Shadows ReadOnly Property ActivityType As PupilActivityType
        Get
            Return New PupilActivityType(MyBase.ActivityType)
        End Get
    End Property

    Private m_ModifiedItemModel As EventDelegateModel

    ''' <summary>
    ''' The record as edited and not yet saved; Nothing when nothing is pending, so that setting it
    ''' to Nothing (after a load) leaves the view model unmodified.
    ''' </summary>
    Public Property ModifiedItemModel As EventDelegateModel
        Get
            Return m_ModifiedItemModel
        End Get
        Set(value As EventDelegateModel)
            m_ModifiedItemModel = value
            Modified = value IsNot Nothing
        End Set
    End Property

    ''' <summary>
    ''' Sends the record to the server through that proxy (a new one when none is held): the
    ''' before-update code, the save, the after-update code, then its copy in the local lookup store
    ''' (kept, or removed when deleted), and last AfterSend with the proxy. Each step runs only if
    ''' the one before it succeeded.
    ''' </summary>
    Private Async Function SendItemAsync(Of T As EventDelegateProxy)(Proxy As T, AfterSend As Func(Of T, Task)) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Not Reply.Success Then Return Reply
        If Proxy Is Nothing Then Proxy = CType(CObj(New EventDelegateProxy(UseMaster, False)), T)
        Reply = Await Proxy.UpdateEventDelegateModelAsync(ItemModel)
        If Reply.Success Then Reply = Await AfterUpdateUserCodeAsync()
        If Reply.Success Then
            Modified = False
            If ItemModel.WasAddedOrModified() Then
                Await Proxy.UpdateEventDelegateToSyncAsync(True, ItemModel)
            ElseIf ItemModel.WasDeleted() Then
                Await Proxy.DeleteEventDelegateToSyncAsync(True, EventDelegate)
            End If
            Await AfterSend(Proxy)
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Tells the bindings of those properties that they changed.
    ''' </summary>
    Private Sub NotifyProxyPropertyChanged(ParamArray PropertyNames As String())
        For Each PropertyName In PropertyNames
            RaisePropertyChanged(PropertyName)
        Next
    End Sub

End Class

''' <summary>
''' Reads an event delegate's record for its view model (EventDelegateViewModel.3 GetItemAsync): by
''' the key of the record or lookup it is given, or by a key asked for. The record comes back as
''' the reply's ReplyEntity. A reader is never attached to the list it reads for.
''' </summary>
Public Class EventModel_Template_View

    Private ReadOnly ParentCollection As PupilActivityViewModelCollection
    Private ReadOnly ItemModel As EventDelegateModel
    Private ReadOnly LKViewModel As ILKBaseViewModel

    Public Sub New(ParentCollection As PupilActivityViewModelCollection, Attach As Boolean, ItemModel As EventDelegateModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentCollection = ParentCollection
        Me.ItemModel = ItemModel
        Me.LKViewModel = LKViewModel
    End Sub

    ''' <summary>
    ''' The record of the key it was given (the record's, else the lookup's).
    ''' </summary>
    Public Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return GetItemAsync(If(ItemModel?.EventDelegate, If(LKViewModel?.ID, Guid.Empty)), IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The record with that key, through EventDelegateProxy. A successful reply with no record
    ''' becomes a not-found failure.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim UseMaster As Boolean = ParentCollection IsNot Nothing AndAlso ParentCollection.UseMaster
        Dim ModelReply = Await New EventDelegateProxy(UseMaster, False).GetEventDelegateModelAsync(ID)
        If ModelReply.Success AndAlso ModelReply.Model Is Nothing Then
            ModelReply.Success = False
            ModelReply.ErrorContext = New ErrorContext(String.Format("EventDelegate with ID {0} not found", ID), "", "")
        End If
        Dim Reply = ModelReply.ToServerReplyContext()
        Reply.ReplyEntity = ModelReply.Model
        Return Reply
    End Function

End Class

''' <summary>
''' Reads an event template's record for its view model: a template is held as an event
''' delegate's record, read as EventModel_Template_View reads one.
''' </summary>
Public Class EventTemplateViewModel
    Inherits EventModel_Template_View

    Public Sub New(ParentCollection As PupilActivityViewModelCollection, Attach As Boolean, ItemModel As EventDelegateModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New(ParentCollection, Attach, ItemModel, LKViewModel, ComplexViewModel)
    End Sub

End Class
