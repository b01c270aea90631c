' Fills seven lookup lists (ethnic group, gender, relationship type, remission, resource group,
' resource type, teacher), one server call at a time. Each block awaits a proxy lookup, wraps each
' returned model in its matching view model, stores the list in a property and raises change
' notifications. The fetches run only while LookupsLoaded is False, but the completion hook and
' the True result happen on every call.
#Region "Imports"

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios

#End Region

Partial Public Class RequestConnectionViewModel

#Region "Loading"

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call that arrives while this one
            ' is still waiting skips the fetches. It also means a call that throws partway leaves
            ' the flag True, and later calls do not fetch again.
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) lets the code after each await continue on whichever thread
            ' completed the call, so the assignments and notifications below are not tied to the
            ' caller's thread.
            Dim ethnicGroupServerLoadModelReply As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await (New EthnicGroupProxy(Me.UseMaster, False)).EthnicGroupLookupAsync("").ConfigureAwait(False)
            Dim ethnicGroupLKModelList As New List(Of LKEthnicGroupViewModel)
            ' On success, models are wrapped in reply order, so the view-model list has the same
            ' count and order as ModelList; for example, three ethnic groups returned give three
            ' LKEthnicGroupViewModel items.
            If ethnicGroupServerLoadModelReply.Success Then
                For Each mdl As LKEthnicGroupModel In ethnicGroupServerLoadModelReply.ModelList
                    ethnicGroupLKModelList.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = mdl})
                Next
                Me.EthnicGroupLK = ethnicGroupLKModelList
            Else
                ' A failed reply gives an empty list rather than Nothing, so readers of
                ' EthnicGroupLK can enumerate it without a null check; any list from an earlier
                ' load is replaced.
                Me.EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
            End If
            ' Notifications are raised only after the property is set, so listeners that re-read
            ' these properties see the new list. The names are plain strings and must match the
            ' property names exactly.
            Me.RaisePropertyChanged("AvailableEthnicGroupLK")
            Me.RaisePropertyChanged("EthnicGroup_DisplayName")


            ' This request starts only after the previous block has finished, so the total wait is
            ' the sum of all seven calls.
            Dim genderServerLoadModelReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await (New GenderProxy(Me.UseMaster, False)).GenderLookupAsync("").ConfigureAwait(False)
            Dim genderLKModelList As New List(Of LKGenderViewModel)
            If genderServerLoadModelReply.Success Then
                For Each mdl As LKGenderModel In genderServerLoadModelReply.ModelList
                    genderLKModelList.Add(New LKGenderViewModel With {.LKGenderModel = mdl})
                Next
                Me.GenderLK = genderLKModelList
            Else
                Me.GenderLK = New List(Of LKGenderViewModel)
            End If
            Me.RaisePropertyChanged("AvailableGenderLK")
            Me.RaisePropertyChanged("Gender_DisplayName")


            Dim relationshipTypeServerLoadModelReply As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await (New RelationshipTypeProxy(Me.UseMaster, False)).RelationshipTypeLookupAsync("").ConfigureAwait(False)
            Dim relationshipTypeLKModelList As New List(Of LKRelationshipTypeViewModel)
            If relationshipTypeServerLoadModelReply.Success Then
                For Each mdl As LKRelationshipTypeModel In relationshipTypeServerLoadModelReply.ModelList
                    relationshipTypeLKModelList.Add(New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = mdl})
                Next
                Me.RelationshipTypeLK = relationshipTypeLKModelList
            Else
                Me.RelationshipTypeLK = New List(Of LKRelationshipTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableRelationshipTypeLK")
            Me.RaisePropertyChanged("RelationshipType_DisplayName")


            Dim remissionServerLoadModelReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await (New RemissionProxy(Me.UseMaster, False)).RemissionLookupAsync("").ConfigureAwait(False)
            Dim remissionLKModelList As New List(Of LKRemissionViewModel)
            If remissionServerLoadModelReply.Success Then
                For Each mdl As LKRemissionModel In remissionServerLoadModelReply.ModelList
                    remissionLKModelList.Add(New LKRemissionViewModel With {.LKRemissionModel = mdl})
                Next
                Me.RemissionLK = remissionLKModelList
            Else
                Me.RemissionLK = New List(Of LKRemissionViewModel)
            End If
            Me.RaisePropertyChanged("AvailableRemissionLK")
            ' The remission display notification uses HireRemission_DisplayName, a name not built
            ' from the lookup's own name, so renaming that property means editing this string.
            Me.RaisePropertyChanged("HireRemission_DisplayName")


            Dim resourceGroupServerLoadModelReply As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await (New ResourceGroupProxy(Me.UseMaster, False)).ResourceGroupLookupAsync("").ConfigureAwait(False)
            Dim resourceGroupLKModelList As New List(Of LKResourceGroupViewModel)
            If resourceGroupServerLoadModelReply.Success Then
                For Each mdl As LKResourceGroupModel In resourceGroupServerLoadModelReply.ModelList
                    resourceGroupLKModelList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = mdl})
                Next
                Me.ResourceGroupLK = resourceGroupLKModelList
            Else
                Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            Me.RaisePropertyChanged("AvailableResourceGroupLK")
            Me.RaisePropertyChanged("ResourceGroup_DisplayName")


            Dim resourceTypeServerLoadModelReply As ServerLKModelListReplyContext(Of LKResourceTypeModel) = Await (New ResourceTypeProxy(Me.UseMaster, False)).ResourceTypeLookupAsync("").ConfigureAwait(False)
            Dim resourceTypeLKModelList As New List(Of LKResourceTypeViewModel)
            If resourceTypeServerLoadModelReply.Success Then
                For Each mdl As LKResourceTypeModel In resourceTypeServerLoadModelReply.ModelList
                    resourceTypeLKModelList.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = mdl})
                Next
                Me.ResourceTypeLK = resourceTypeLKModelList
            Else
                Me.ResourceTypeLK = New List(Of LKResourceTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableResourceTypeLK")
            Me.RaisePropertyChanged("ResourceType_DisplayName")


            Dim teacherServerLoadModelReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await (New TeacherProxy(Me.UseMaster, False)).TeacherLookupAsync("").ConfigureAwait(False)
            Dim teacherLKModelList As New List(Of LKTeacherViewModel)
            If teacherServerLoadModelReply.Success Then
                For Each mdl As LKTeacherModel In teacherServerLoadModelReply.ModelList
                    teacherLKModelList.Add(New LKTeacherViewModel With {.LKTeacherModel = mdl})
                Next
                Me.TeacherLK = teacherLKModelList
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            Me.RaisePropertyChanged("AvailableTeacherLK")
            ' The teacher block likewise notifies TeacherID_DisplayName.
            Me.RaisePropertyChanged("TeacherID_DisplayName")

        End If

        ' This runs on every call, including calls that skipped loading, so the hook is also
        ' invoked when the lists are already in place.
        Await Me.LoadLookupsCompletedAsync()
        ' True is returned whether or not any lookup succeeded, so it does not report fetch
        ' results.
        Return True
    End Function  'LoadLookupsAsync

#End Region 'Loading


End Class
