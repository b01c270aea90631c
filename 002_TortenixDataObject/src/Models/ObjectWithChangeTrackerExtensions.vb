Imports System.Runtime.CompilerServices

Namespace Models

    ''' <summary>
    ''' State changes of a self-tracking entity, called on the entity itself (entity.MarkAsDeleted()).
    ''' </summary>
    Public Module ObjectWithChangeTrackerExtensions

        <Extension()>
        Public Function MarkAsDeleted(Of T As IObjectWithChangeTracker)(ByVal trackingItem As T) As T
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = True
            trackingItem.ChangeTracker.State = ObjectState.Deleted
            Return trackingItem
        End Function

        <Extension()>
        Public Function MarkAsAdded(Of T As IObjectWithChangeTracker)(ByVal trackingItem As T) As T
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = True
            trackingItem.ChangeTracker.State = ObjectState.Added
            Return trackingItem
        End Function

        <Extension()>
        Public Function MarkAsModified(Of T As IObjectWithChangeTracker)(ByVal trackingItem As T) As T
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = True
            trackingItem.ChangeTracker.State = ObjectState.Modified
            Return trackingItem
        End Function

        <Extension()>
        Public Function MarkAsUnchanged(Of T As IObjectWithChangeTracker)(ByVal trackingItem As T) As T
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = True
            trackingItem.ChangeTracker.State = ObjectState.Unchanged
            Return trackingItem
        End Function

        <Extension()>
        Public Sub StartTracking(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        <Extension()>
        Public Sub StopTracking(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.ChangeTrackingEnabled = False
        End Sub

        <Extension()>
        Public Sub AcceptChanges(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            trackingItem.ChangeTracker.AcceptChanges()
        End Sub

        ''' <summary>
        ''' Marks the entity and every record in its child collections (at any depth) as deleted. The
        ''' children are collected first, because deleting a record empties its collections.
        ''' </summary>
        <Extension()>
        Public Sub MarkAllAsDeleted(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            Dim Items As List(Of IObjectWithChangeTracker) = EntitiesChildIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker).ToList
            ' Children first, the entity itself last.
            Items.Reverse()
            For Each Item As IObjectWithChangeTracker In Items
                Item.MarkAsDeleted()
            Next
        End Sub

        ''' <summary>
        ''' True when the entity or any record in its child collections (at any depth) is not
        ''' Unchanged, or has records added to or removed from its collections.
        ''' </summary>
        <Extension()>
        Public Function HasChanges(ByVal trackingItem As IObjectWithChangeTracker) As Boolean
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            For Each Item As IObjectWithChangeTracker In EntitiesChildIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker)()
                If Item.ChangeTracker.State <> ObjectState.Unchanged OrElse
                   Item.ChangeTracker.ObjectsAddedToCollectionProperties.Count > 0 OrElse
                   Item.ChangeTracker.ObjectsRemovedFromCollectionProperties.Count > 0 Then
                    Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Starts tracking on the entity and on every record linked to it.
        ''' </summary>
        <Extension()>
        Public Sub StartTrackingAll(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            For Each Item As IObjectWithChangeTracker In EntitiesIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker)()
                Item.StartTracking()
            Next
        End Sub

        ''' <summary>
        ''' Stops tracking on the entity and on every record linked to it.
        ''' </summary>
        <Extension()>
        Public Sub StopTrackingAll(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            For Each Item As IObjectWithChangeTracker In EntitiesIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker)()
                Item.StopTracking()
            Next
        End Sub

        ''' <summary>
        ''' Accepts the changes of the entity and of every record linked to it: all become Unchanged,
        ''' with no original values or collection changes recorded.
        ''' </summary>
        <Extension()>
        Public Sub AcceptAllChanges(ByVal trackingItem As IObjectWithChangeTracker)
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            For Each Item As IObjectWithChangeTracker In EntitiesIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker)()
                Item.AcceptChanges()
            Next
        End Sub

        ''' <summary>
        ''' Finds, among the records linked to the entity, the one of the same type and key as
        ''' SearchEntity (Nothing when there is none).
        ''' </summary>
        <Extension()>
        Public Function SearchForEntity(ByVal trackingItem As IObjectWithChangeTracker, ByVal SearchEntity As IObjectWithChangeTracker) As IObjectWithChangeTracker
            If trackingItem Is Nothing Then
                Throw New ArgumentNullException("trackingItem")
            End If

            For Each Item As IObjectWithChangeTracker In EntitiesIterator.Create(trackingItem).Items.OfType(Of IObjectWithChangeTracker)()
                If Item.GetType Is SearchEntity.GetType AndAlso Item.EntityKey = SearchEntity.EntityKey Then
                    Return Item
                End If
            Next

            Return Nothing
        End Function

    End Module

End Namespace
