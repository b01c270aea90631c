Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel

#Region "overrides"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim src As ServerModelReplyContext(Of EventDelegateModel) = Await New EventDelegateProxy(UseMaster, False).GetEventDelegateModelAsync(ID)

        If src.Success Then
            If src.Model Is Nothing Then
                src.ResultInformation = ""
                src.Success = False
                src.ErrorContext = New ErrorContext(String.Format("EventDelegate with ID {0} not found", ID), "", "")
                Return src.ToServerReplyContext()
            End If

            ItemModel = src.Model

            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            Modified = False
        End If

        Return src.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
    End Sub

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim src As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If src.Success Then
            Dim Proxy As New EventDelegateProxy(UseMaster, False)

            src = Await Proxy.UpdateEventDelegateModelAsync(ItemModel)

            If src.Success Then
                src = Await AfterUpdateUserCodeAsync()

                If src.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If

        Return src

    End Function




#End Region


    Public Overridable Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Loads the pupil lookup as the other activity view models do; a lookup already held for this PupilID is kept.
        If PupilID Is Nothing Then Exit Function
        If Me.m_PupilID_PupilLK IsNot Nothing AndAlso Me.m_PupilID_PupilLK.ID = Me.PupilID.Value Then Exit Function
        Dim oResponse As ServerLKModelReplyContext(Of LKPupilModel) = Await New PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(Me.PupilID.Value)
        If Not oResponse.Success Then
            Call BaseViewModel.DisplayErrorMessage("Lookup Pupil", oResponse.ErrorContext, Nothing)
        Else
            Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oResponse.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            Me.LookupPopulated("PupilID_PupilLK")
        End If
    End Function

    ''' <summary>
    ''' Sends the saved delegate to the sync store, as the other activity view models do: an added or
    ''' changed record as a whole, a deleted one by its key.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(EventDelegateProxy As EventDelegateProxy) As Task
        If Me.ItemModel.WasAddedOrModified() Then
            Await EventDelegateProxy.UpdateEventDelegateToSyncAsync(True, Me.ItemModel)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await EventDelegateProxy.DeleteEventDelegateToSyncAsync(True, EventDelegate)
        End If
    End Function




End Class
