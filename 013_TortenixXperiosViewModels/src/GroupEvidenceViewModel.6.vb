' Loads a group evidence record from the server into the view model and opens its attachment. The
' ID overload records the dependants mask and returns early when UpdateRequiredAsync reports no
' update is needed. It loads lookups only when there is no parent collection, then fetches through
' GroupEvidenceProxy, stores the model, runs the linked-table and after-get steps, and clears
' Modified. A successful call that returns no model is reported as a not-found failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class GroupEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    Private Async Function OpenAttachmentAsync() As Task

        ' The secure URI is fetched only when none is held; if it is still empty afterwards,
        ' nothing is opened.
        If URI = "" Then Await GetSecureURIAsync()
        ' UseShellExecute lets the operating system pick the handler for the URI.
        If URI <> "" Then Process.Start(New ProcessStartInfo(URI) With {.UseShellExecute = True})

    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The server is called only when no model is held; otherwise an empty reply is returned.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Overriden get item to include linked items if requested
    ''' </summary>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' GroupEvidence is passed as the ID to the overload below.
        Return Await GetItemAsync(GroupEvidence, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Overriden get item to include linked items if requested
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before any early return.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        'Get model
        BeforeGetItem()
        Dim getResult = Await New GroupEvidenceProxy(UseMaster, False).GetGroupEvidenceModelAsync(ID)
        If getResult.Success Then
            ' The reply is turned into a failure carrying the ID in its message, and ItemModel is
            ' left unchanged.
            If getResult.Model Is Nothing Then
                getResult.ResultInformation = ""
                getResult.Success = False
                getResult.ErrorContext = New ErrorContext(String.Format("GroupEvidence with ID {0} not found", ID), "", "")
                Return getResult.ToServerReplyContext()
            End If
            ItemModel = getResult.Model
            Dim linkedTableResult = Await LoadLinkedTablesAsync()
            Dim afterResult = Await AfterGetItemAsync()
            ' Modified is cleared last, after the model and its follow-up steps have been applied.
            Modified = False
        End If
        Return getResult.ToServerReplyContext()
    End Function
    ''' <summary>
    ''' Delegate to load child (linked) data.
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' No linked data is loaded here; an empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
