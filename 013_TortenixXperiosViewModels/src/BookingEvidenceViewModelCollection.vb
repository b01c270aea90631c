' Keeps a list of BookingEvidenceViewModel items, fills it from a BookingEvidenceProxy by single
' ID, by page or by booking line, and sends changed items back in one batch. Each loaded model is
' wrapped in a new view model built with this collection as its owner; the shown code never adds
' it to VmList itself, then raises change notices for VmList and VmFilteredList. UpdateListAsync
' runs the save as ordered stages: batch update, per-item after-update code, per-item process
' code, then accepting changes and dropping deleted items. Root and parent view models are fixed
' in the constructor, and the root receives stage and progress counts.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.MetaData
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class BookingEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingEvidenceViewModel)
#Region "Constructors"

    ''' <summary>
    ''' InitialiseViewModel runs last so it sees the root, parent, dependency flag and
    ''' ComplexViewModel already set; with the default IsDependancyViewModel of True, GetItemAsync
    ''' and GetItemsByBookingLineIDAsync skip loading lookups.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

#End Region
#Region "ControlLists Proerties"
#End Region
#Region "HTML Properties"
#End Region
#Region "Properties"
    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc wins; only when none is found is the language
    ''' string used, with the English text as its default. The other _ColLabel properties follow the
    ''' same two-step fallback.
    ''' </summary>
    Public ReadOnly Property BookingEvidence_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("BookingEvidence", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("BookingEvidence", "Booking Evidence")
            End If
            Return myFieldLabel
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is the same "Booking Evidence" default used by BookingEvidence_ColLabel.
    ''' </summary>
    Public ReadOnly Property BookingEvidenceDsc_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("BookingEvidenceDsc", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("BookingEvidenceDsc", "Booking Evidence")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property BookingLineID_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("BookingLineID", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("BookingLineID", "Booking Line ID")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("DateEvidenceProvided", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property EvidenceRelatesTo_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("EvidenceRelatesTo", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("EvidenceRelatesTo", "Evidence Relates To")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property FileExtension_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("FileExtension", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property LinkURL_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("LinkURL", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property MediaType_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("MediaType", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return myFieldLabel
        End Get
    End Property

    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim myFieldLabel As String = ""
            If Me.UserGetLabelDsc("Status", myFieldLabel) = False Then
                myFieldLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return myFieldLabel
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Adds exactly one stage however many items are pending, so three changed items still give
    ''' UpdateStages + 1; items with no ItemModelBase are ignored and nothing happens without a
    ''' root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel Is Nothing = False Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of BookingEvidenceModel) = Await New BookingEvidenceProxy(Me.UseMaster, False).GetBookingEvidenceModelAsync(ID)
        ' The list is cleared only after a successful reply with a model, so a failed fetch leaves
        ' the current items and notifications untouched.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await New BookingEvidenceViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Offset 0 clears the list before loading, as for a first page; a later call such as Offset
    ''' 20, Take 20 appends to what is already held. Archived records follow
    ''' XperiosViewModel.IncludeArchive, and no lookups are loaded here.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using Proxy As New BookingEvidenceProxy(Me.UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of BookingEvidenceModel) = Await Proxy.GetBookingEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls for different booking lines add to the same
    ''' list; lookups load even when the reply failed.
    ''' </summary>
    Public Async Function GetItemsByBookingLineIDAsync(ByVal BookingLineID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookingEvidenceModel))
        Dim ServerReply As ServerModelListReplyContext(Of BookingEvidenceModel) = Await New BookingEvidenceProxy(Me.UseMaster, False).GetBookingEvidenceModelListByBookingLineIDAsync(BookingLineID)
        Await Me.LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Models are wrapped one at a time in server order; on an unsuccessful reply neither the list
    ''' nor any notification changes.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of BookingEvidenceModel), Optional ByVal ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If
            For Each myModel As BookingEvidenceModel In ServerReply.ModelList
                Await New BookingEvidenceViewModel(Me, True, myModel, Nothing, False).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Matches existing items by their BookingEvidence value, swapping in the new model rather than
    ''' creating a duplicate; items not named in ItemList stay as they are, and no change notice is
    ''' raised. If several items share a value, only the first is reused.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of BookingEvidenceModel)) As Task
        For Each myModel As BookingEvidenceModel In ItemList
            Dim myViewModel As BookingEvidenceViewModel = Me.VmList.Where(Function(x) x.BookingEvidence = myModel.BookingEvidence).FirstOrDefault()
            If myViewModel Is Nothing Then
                myViewModel = New BookingEvidenceViewModel(Me, True, myModel, Nothing, False)
            Else
                myViewModel.ItemModel = myModel
            End If
            Await myViewModel.InitialiseDataloadAsync()
            Await myViewModel.GetLinkedTablesAsync()
        Next
    End Function

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext()
        Dim Proxy As New BookingEvidenceProxy(Me.UseMaster, False)
        ' ObjectStateAction decides which pending states count, so a caller can save only some
        ' kinds of change; the default is All.
        Dim UpdateList As List(Of BookingEvidenceModel) = Me.VmList.Where(Function(BookingEvidenceViewModel) BookingEvidenceViewModel.ItemModelBase IsNot Nothing AndAlso BookingEvidenceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(BookingEvidenceViewModel) BookingEvidenceViewModel.ItemModel).ToList()
        If UpdateList.Count > 0 Then
            ServerReply = Await Proxy.UpdateBookingEvidenceModelListAsync(UpdateList)
            ' Returning here skips every later stage, so no changes are accepted and deleted items
            ' stay in the list for a retry.
            If ServerReply.Success = False Then
                Return ServerReply
            End If
            For Each myViewModel As BookingEvidenceViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await myViewModel.AfterUpdateUserCodeAsync()
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            Next
            ' Progress rises once per batch sent, not per item.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If
        ' This stage runs for every item, even when nothing was sent; on failure only that item
        ' has Modified cleared and the final accept stage is skipped for all items.
        For Each myViewModel As BookingEvidenceViewModel In Me.VmList
            ServerReply = Await myViewModel.AfterUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                myViewModel.Modified = False
                Return ServerReply
            End If
        Next
        ' The ToList copy lets Remove change VmList without altering the sequence being looped
        ' over. Deleted items leave the list only after AcceptAllChanges.
        For Each myViewModel As BookingEvidenceViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            myViewModel.ItemModel.AcceptAllChanges()
            If myViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(myViewModel)
            End If
        Next
        ' Returns the last reply received, or a fresh ServerReplyContext when no batch was sent
        ' and the list is empty.
        Return ServerReply
    End Function

#End Region
#Region "Overrides"

    ''' <summary>
    ''' This collection has no lookups, so it always reports them as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region
End Class
