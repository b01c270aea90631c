' Fills this collection's lookup pick-lists and fetches single request-connection lookup items by
' ID. LoadLookupsAsync awaits seven lookup calls one after another, each through a proxy built
' with the UseMaster flag. It wraps every returned model in a matching lookup view model, stores
' the list in an LK property, and raises change notifications for the dependent bound properties.
' LookupsLoaded makes the load run once per instance. GetLookupItemAsync builds one
' RequestConnectionViewModel owned by this collection, initialises its data load, returns it in a
' reply and makes it the current list item.
Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

#Region "Override Functions"

    ''' <summary>
    ''' Every path returns True, including when a lookup call fails, so the result cannot tell
    ''' callers whether any list arrived. Because the seven calls are awaited in sequence, the total
    ''' wait is the sum of all seven round trips.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'Pickers
        'Check if Lookups have already been loaded, this allows us call for a reload periodically
        If (LookupsLoaded = True) Then
            Return True
        End If

        'Check if IsDependancwyView model, if so don't load LK
        If (Me.IsDependancyViewModel = True) Then
            Me.LookupsLoaded = True
            Return True
        End If

         'LookUp EthnicGroup
        Dim ethnicGroupReply As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await (New EthnicGroupProxy(Me.UseMaster, False)).EthnicGroupLookupAsync("")
        Dim ethnicGroupList As New List(Of LKEthnicGroupViewModel)
        ' On failure the list is replaced with an empty one rather than kept at its earlier value,
        ' and the reply's error is not passed on. The pickers then show no options. The same
        ' pattern repeats for every lookup below.
        If (ethnicGroupReply.Success = True) Then
            For Each itm As LKEthnicGroupModel In ethnicGroupReply.ModelList
                ethnicGroupList.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = itm})
            Next
            Me.EthnicGroupLK = ethnicGroupList
        Else
            Me.EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
        End If
        ' Both notifications are needed so that bound controls re-read the option list and also
        ' the text shown for the current selection. The display-name property is not always named
        ' after the lookup, for example HireRemission_DisplayName for remission and
        ' TeacherID_DisplayName for teacher.
        Me.RaisePropertyChanged("AvailableEthnicGroupLK")
        Me.RaisePropertyChanged("EthnicGroup_DisplayName")

        'LookUp Gender
        Dim genderReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await (New GenderProxy(Me.UseMaster, False)).GenderLookupAsync("")
        Dim genderList As New List(Of LKGenderViewModel)
        If (genderReply.Success = True) Then
            For Each itm As LKGenderModel In genderReply.ModelList
                genderList.Add(New LKGenderViewModel With {.LKGenderModel = itm})
            Next
            Me.GenderLK = genderList
        Else
            Me.GenderLK = New List(Of LKGenderViewModel)
        End If
        Me.RaisePropertyChanged("AvailableGenderLK")
        Me.RaisePropertyChanged("Gender_DisplayName")

        'LookUp RelationshipType
        Dim relationshipTypeReply As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await (New RelationshipTypeProxy(Me.UseMaster, False)).RelationshipTypeLookupAsync("")
        Dim relationshipTypeList As New List(Of LKRelationshipTypeViewModel)
        If (relationshipTypeReply.Success = True) Then
            For Each itm As LKRelationshipTypeModel In relationshipTypeReply.ModelList
                relationshipTypeList.Add(New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = itm})
            Next
            Me.RelationshipTypeLK = relationshipTypeList
        Else
            Me.RelationshipTypeLK = New List(Of LKRelationshipTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableRelationshipTypeLK")
        Me.RaisePropertyChanged("RelationshipType_DisplayName")

        'LookUp Remission
        Dim remissionReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await (New RemissionProxy(Me.UseMaster, False)).RemissionLookupAsync("")
        Dim remissionList As New List(Of LKRemissionViewModel)
        If (remissionReply.Success = True) Then
            For Each itm As LKRemissionModel In remissionReply.ModelList
                remissionList.Add(New LKRemissionViewModel With {.LKRemissionModel = itm})
            Next
            Me.RemissionLK = remissionList
        Else
            Me.RemissionLK = New List(Of LKRemissionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableRemissionLK")
        Me.RaisePropertyChanged("HireRemission_DisplayName")

        'LookUp ResourceGroup
        Dim resourceGroupReply As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await (New ResourceGroupProxy(Me.UseMaster, False)).ResourceGroupLookupAsync("")
        Dim resourceGroupList As New List(Of LKResourceGroupViewModel)
        If (resourceGroupReply.Success = True) Then
            For Each itm As LKResourceGroupModel In resourceGroupReply.ModelList
                resourceGroupList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
            Next
            Me.ResourceGroupLK = resourceGroupList
        Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        Me.RaisePropertyChanged("AvailableResourceGroupLK")
        Me.RaisePropertyChanged("ResourceGroup_DisplayName")

        'LookUp ResourceType
        Dim resourceTypeReply As ServerLKModelListReplyContext(Of LKResourceTypeModel) = Await (New ResourceTypeProxy(Me.UseMaster, False)).ResourceTypeLookupAsync("")
        Dim resourceTypeList As New List(Of LKResourceTypeViewModel)
        If (resourceTypeReply.Success = True) Then
            For Each itm As LKResourceTypeModel In resourceTypeReply.ModelList
                resourceTypeList.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = itm})
            Next
            Me.ResourceTypeLK = resourceTypeList
        Else
            Me.ResourceTypeLK = New List(Of LKResourceTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableResourceTypeLK")
        Me.RaisePropertyChanged("ResourceType_DisplayName")

        'LookUp Teacher
        Dim teacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await (New TeacherProxy(Me.UseMaster, False)).TeacherLookupAsync("")
        Dim teacherList As New List(Of LKTeacherViewModel)
        If (teacherReply.Success = True) Then
            For Each itm As LKTeacherModel In teacherReply.ModelList
                teacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})
            Next
            Me.TeacherLK = teacherList
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        Me.RaisePropertyChanged("AvailableTeacherLK")
        Me.RaisePropertyChanged("TeacherID_DisplayName")

        ' The flag is set only after all seven blocks complete. If an awaited call throws, it
        ' stays False, and the next call fetches every lookup again.
        Me.LookupsLoaded = True

        Return True


    End Function

#End Region

#Region "LookupList"

    ''' <summary>
    ''' Unlike LoadLookupsAsync, this reports a failure through the returned reply instead of hiding
    ''' it.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of RequestConnectionViewModel))

        Dim reply As New ServerObjectReplyContext(Of RequestConnectionViewModel)
        ' The awaits sit inside the Using block, so the proxy is disposed only after
        ' SetCurrentListItemAsync has finished.
        Using proxy As New RequestConnectionProxy(Me.UseMaster, False)

            Dim lkReply As ServerLKModelReplyContext(Of LKRequestConnectionModel) = Await proxy.RequestConnectionLookupItemAsync(ID)
            ' On failure the server's error context is copied into the reply and ReplyObject is
            ' left unset. The current list item is not changed.
            If (lkReply.Success <> True) Then
                reply.SetError(lkReply.ErrorContext, "")
                Return reply
            End If

            ' The new item is given this collection as its first argument, and the lookup model is
            ' wrapped in an LKRequestConnectionViewModel.
            Dim listItem As New RequestConnectionViewModel(Me,
                                                     True,
                                                     Nothing,
                                                     New LKRequestConnectionViewModel With {.LKRequestConnectionModel = lkReply.Model},
                                                     False)

            'Load Dataload
            Await listItem.InitialiseDataloadAsync()

            ' The item's data load has already been awaited at this point. The returned object and
            ' the newly set current item are the same instance.
            reply.ReplyObject = listItem
            Await Me.SetCurrentListItemAsync(listItem)

        End Using

        ' On the success path no error is set on the reply, so callers can rely on ReplyObject
        ' being filled.
        Return reply

    End Function

#End Region

End Class
