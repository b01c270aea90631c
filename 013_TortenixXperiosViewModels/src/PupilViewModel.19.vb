' Loads four lookup lists (disabilities, ethnic groups, genders and relationship types) for the
' pupil view model, once per instance. Each list is fetched through its data proxy, wrapped model
' by model in a view model and stored in a property, and change notifications are then raised for
' that list and the display names bound alongside it. A shared TaskCompletionSource lets calls
' that arrive during or after the load wait for it to finish. Every call ends by running
' LoadLookupsCompletedAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' Created when a load starts and completed in its Finally block; later calls await its Task so
    ''' they do not continue before the lists are set. Stays Nothing if LookupsLoaded became True
    ''' without a load starting here, and such a call skips the wait.
    ''' </summary>
    Private _lookupsLoadingSource As TaskCompletionSource(Of Boolean)


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first await, so a call made while loading is in progress
            ' skips the fetches and waits for that load. If a fetch throws, the flag stays True and
            ' the lists are never retried.
            Me.LookupsLoaded = True
            Me._lookupsLoadingSource = New TaskCompletionSource(Of Boolean)()
            Try
                Dim disabilityProxy As New Tortenix.Xperios.DataProxy.DisabilityProxy(Me.UseMaster, False)
                ' Lookups are fetched one after another, each awaited before the next begins.
                ' ConfigureAwait(False) drops the caller's context, so from here on the property
                ' sets and notifications may run on a thread-pool thread.
                Dim disabilityReplyContext As ServerLKModelListReplyContext(Of LKDisabilityModel) = Await disabilityProxy.DisabilityLookupAsync("").ConfigureAwait(False)
                Dim availableDisabilityLK As New List(Of LKDisabilityViewModel)
                If disabilityReplyContext.Success Then
                    For Each curModel As LKDisabilityModel In disabilityReplyContext.ModelList
                        availableDisabilityLK.Add(New LKDisabilityViewModel With {.LKDisabilityModel = curModel})
                    Next
                    Me.DisabilityLK = availableDisabilityLK
                Else
                    ' An unsuccessful reply still replaces the property, with an empty list, so
                    ' bound views show no choices rather than the earlier list.
                    Me.DisabilityLK = New List(Of LKDisabilityViewModel)
                End If
                Me.RaisePropertyChanged("AvailableDisabilityLK")
                ' Display-name properties are raised alongside the list so bound views re-read
                ' them once it is replaced; a new display name tied to this list needs its own
                ' notification here.
                Me.RaisePropertyChanged("Disability1_DisplayName")
                Me.RaisePropertyChanged("Disability2_DisplayName")
                Me.RaisePropertyChanged("Disability3_DisplayName")
                Me.RaisePropertyChanged("Disability4_DisplayName")
                Me.RaisePropertyChanged("Disability5_DisplayName")
                Me.RaisePropertyChanged("Disability6_DisplayName")
                Me.RaisePropertyChanged("Disability7_DisplayName")
                Me.RaisePropertyChanged("Disability8_DisplayName")

                ' The same pattern repeats for ethnic groups, genders and relationship types. A
                ' failed reply empties only its own list, while an exception stops all later
                ' fetches.
                Dim ethnicGroupProxy As New Tortenix.Xperios.DataProxy.EthnicGroupProxy(Me.UseMaster, False)
                Dim ethnicGroupReplyContext As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await ethnicGroupProxy.EthnicGroupLookupAsync("").ConfigureAwait(False)
                Dim availableEthnicGroupLK As New List(Of LKEthnicGroupViewModel)
                If ethnicGroupReplyContext.Success Then
                    For Each curModel As LKEthnicGroupModel In ethnicGroupReplyContext.ModelList
                        availableEthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = curModel})
                    Next
                    Me.EthnicGroupLK = availableEthnicGroupLK
                Else
                    Me.EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
                End If
                Me.RaisePropertyChanged("AvailableEthnicGroupLK")
                Me.RaisePropertyChanged("EthnicGroup_DisplayName")

                Dim genderProxy As New Tortenix.Xperios.DataProxy.GenderProxy(Me.UseMaster, False)
                Dim genderReplyContext As ServerLKModelListReplyContext(Of LKGenderModel) = Await genderProxy.GenderLookupAsync("").ConfigureAwait(False)
                Dim availableGenderLK As New List(Of LKGenderViewModel)
                If genderReplyContext.Success Then
                    For Each curModel As LKGenderModel In genderReplyContext.ModelList
                        availableGenderLK.Add(New LKGenderViewModel With {.LKGenderModel = curModel})
                    Next
                    Me.GenderLK = availableGenderLK
                Else
                    Me.GenderLK = New List(Of LKGenderViewModel)
                End If
                Me.RaisePropertyChanged("AvailableGenderLK")
                Me.RaisePropertyChanged("Gender_DisplayName")

                Dim relationshipTypeProxy As New Tortenix.Xperios.DataProxy.RelationshipTypeProxy(Me.UseMaster, False)
                Dim relationshipTypeReplyContext As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await relationshipTypeProxy.RelationshipTypeLookupAsync("").ConfigureAwait(False)
                Dim availableRelationshipTypeLK As New List(Of LKRelationshipTypeViewModel)
                If relationshipTypeReplyContext.Success Then
                    For Each curModel As LKRelationshipTypeModel In relationshipTypeReplyContext.ModelList
                        availableRelationshipTypeLK.Add(New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = curModel})
                    Next
                    Me.RelationshipTypeLK = availableRelationshipTypeLK
                Else
                    Me.RelationshipTypeLK = New List(Of LKRelationshipTypeViewModel)
                End If
                Me.RaisePropertyChanged("AvailableRelationshipTypeLK")
                Me.RaisePropertyChanged("Contact1RelationshipType_DisplayName")
                Me.RaisePropertyChanged("Contact2RelationshipType_DisplayName")
            Finally
                ' Runs whether the fetches succeed or throw, so waiting calls are released; they
                ' get True and go on even if the first call ended with an exception. TrySetResult
                ' does not throw if the task is already complete.
                Me._lookupsLoadingSource.TrySetResult(True)
            End Try
        ElseIf Me._lookupsLoadingSource IsNot Nothing Then
            ' A call made after loading has finished finds the task already complete and continues
            ' at once.
            Await Me._lookupsLoadingSource.Task
        End If
        ' Runs on every call, not once per load, so each repeat call runs this completion step
        ' again.
        Await Me.LoadLookupsCompletedAsync()
        Return True
    End Function


End Class
