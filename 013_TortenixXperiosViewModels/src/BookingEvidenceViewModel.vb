' Wraps one booking evidence record for the view layer, fetching it through the data proxy and
' saving it back. It can hang off a parent collection, from which it takes its parent and root
' view models. Loading runs in order: the update check, then lookups (only without a collection),
' the fetch, linked tables and after-get hooks. Saving runs the before-update hook, the proxy
' update and the after-update hook, stopping at the first failure.
Imports Tortenix.Xperios.Core
Imports SFDataProxy = Tortenix.Xperios.DataProxy

Partial Public Class BookingEvidenceViewModel

#Region " Properties "

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A standalone item has no root view model.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region " -- Instancing --"

    Public Sub New(ByVal ParentCollection As BookingEvidenceViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        ' The parent view model comes from the collection, so it is Nothing when there is no
        ' collection.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            ' When attached, the item registers itself in its collection's list as soon as it is
            ' constructed.
            Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "BookingEvidences"

        InitialiseViewModel()
    End Sub

#End Region

#Region " -- Data Methods --"

    Public Async Function EnsureItemLoadedAsync() As Task(Of Core.ServerReplyContext)
        ' An item model that is already present counts as loaded, so this returns an empty reply
        ' without calling the server.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await Me.Getitemasync(0)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        ' The current BookingEvidence value is used as the ID to fetch.
        Return Await GetItemAsync(Me.BookingEvidence, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask


        ' When no update is required, the fetch is skipped and an empty reply is returned.
        If Await Me.UpdateRequiredAsync Then

            If Me.ParentCollection Is Nothing Then
                'if this is not part of a parent collection load lookups
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            'Try to get BookingEvidence
            Me.BeforeGetItem()
            Dim svr = Await New SFDataProxy.BookingEvidenceProxy(Me.UseMaster, False).GetBookingEvidenceModelAsync(ID)

            If svr.Success Then
                ' A successful call that returns no model is turned into a failure with a
                ' not-found message for the user.
                If svr.Model Is Nothing Then
                    'ResultInformation is informational. An error is specified by settings Success to False. 
                    'If populated ResultInformation may or may not be displayed to the user.
                    svr.ResultInformation = ""
                    svr.Success = False
                    'this message is displayed to the user
                    svr.ErrorContext = New ErrorContext(String.Format("BookingEvidence with ID {0} not found", ID))

                Else
                    'set item model
                    Me.ItemModel = svr.Model

                    ' Modified is cleared only when both the linked-table load and the after-get
                    ' hook succeed, yet the returned reply reflects only the fetch.
                    Dim lsr = Await Me.LoadLinkedTablesAsync
                    If lsr.Success Then

                        Dim gsr = Await Me.AfterGetItemAsync
                        If gsr.Success Then
                            Me.Modified = False
                        End If
                    End If

                End If

            End If
            Return svr.ToServerReplyContext

        Else
            Return New ServerReplyContext
        End If
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        Return Await Task.FromResult(New Core.ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)
        Dim sr = Await BeforeUpdateUserCodeAsync()
        If Not sr.Success Then Return sr


        ' The update is sent only if the before-update hook succeeded, and each failing reply is
        ' returned unchanged.
        sr = Await New SFDataProxy.BookingEvidenceProxy(Me.UseMaster, False).UpdateBookingEvidenceModelAsync(Me.ItemModel)
        If Not sr.Success Then Return sr

        sr = Await AfterUpdateUserCodeAsync()
        If sr.Success Then
            Me.Modified = False
        End If

        Return sr

    End Function

    ''' <summary>
    ''' There are no lookups to fetch, so this only sets the flag and reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'simply set lookups loaded
        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
