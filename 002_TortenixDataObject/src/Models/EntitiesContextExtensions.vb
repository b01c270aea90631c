Imports System.Data.Metadata.Edm
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Runtime.CompilerServices

Namespace Models

    ''' <summary>
    ''' Context side of the self-tracking entities: applies the changes that a graph of entities
    ''' recorded on the client to a context, so that SaveChanges writes them.
    ''' </summary>
    Public Module EntitiesContextExtensions

        ''' <summary>
        ''' Attaches the entity and every record linked to it to the set's context, each in the state
        ''' its change tracker holds; the original values recorded by the trackers are given to the
        ''' context, so only changed columns count as modified.
        ''' </summary>
        <Extension()>
        Public Sub ApplyChanges(Of TEntity As {Class, IObjectWithChangeTracker})(ByVal objectSet As ObjectSet(Of TEntity), ByVal entity As TEntity)
            If objectSet Is Nothing Then
                Throw New ArgumentNullException("objectSet")
            End If

            objectSet.Context.ApplyChanges(objectSet.EntitySet.EntityContainer.Name & "." & objectSet.EntitySet.Name, entity)
        End Sub

        <Extension()>
        Public Sub ApplyChanges(ByVal context As ObjectContext, ByVal entitySetName As String, ByVal entity As IObjectWithChangeTracker)
            If context Is Nothing Then
                Throw New ArgumentNullException("context")
            End If
            If entity Is Nothing Then
                Throw New ArgumentNullException("entity")
            End If

            Dim Items As List(Of IObjectWithChangeTracker) = EntitiesIterator.Create(entity).Items.OfType(Of IObjectWithChangeTracker).ToList
            ' Records removed from a collection no longer hang in the graph; their trackers are reached
            ' through the parent's removal list.
            For Each Item As IObjectWithChangeTracker In Items.ToList
                For Each Removed As ObjectList In Item.ChangeTracker.ObjectsRemovedFromCollectionProperties.Values
                    For Each RemovedItem As IObjectWithChangeTracker In Removed.OfType(Of IObjectWithChangeTracker)()
                        If Not Items.Contains(RemovedItem) Then Items.Add(RemovedItem)
                    Next
                Next
            Next

            ' Attaching must not be recorded by the trackers themselves.
            Dim TrackingStates As New Dictionary(Of IObjectWithChangeTracker, Boolean)
            For Each Item As IObjectWithChangeTracker In Items
                TrackingStates(Item) = Item.ChangeTracker.ChangeTrackingEnabled
                Item.ChangeTracker.ChangeTrackingEnabled = False
            Next

            Try
                Dim Entry As ObjectStateEntry = Nothing
                If Not context.ObjectStateManager.TryGetObjectStateEntry(entity, Entry) Then
                    context.AttachTo(entitySetName, entity)
                End If
                For Each Item As IObjectWithChangeTracker In Items
                    If Not context.ObjectStateManager.TryGetObjectStateEntry(Item, Entry) Then
                        context.AttachTo(GetEntitySetName(context, Item.GetType), Item)
                    End If
                Next

                ' Deletions come last, so that added and changed records are in place before the
                ' records they replace go.
                For Each Item As IObjectWithChangeTracker In Items.OrderBy(Function(i) If(i.ChangeTracker.State = ObjectState.Deleted, 1, 0))
                    Entry = context.ObjectStateManager.GetObjectStateEntry(Item)
                    Select Case Item.ChangeTracker.State
                        Case ObjectState.Added
                            Entry.ChangeState(EntityState.Added)
                        Case ObjectState.Modified
                            ApplyOriginalValues(Entry, Item)
                        Case ObjectState.Deleted
                            Entry.ChangeState(EntityState.Deleted)
                    End Select
                Next
            Finally
                For Each Item As IObjectWithChangeTracker In Items
                    Item.ChangeTracker.ChangeTrackingEnabled = TrackingStates(Item)
                Next
            End Try
        End Sub

        ''' <summary>
        ''' Marks a modified record's changed columns: those with an original value recorded, or every
        ''' column when the tracker recorded none.
        ''' </summary>
        Private Sub ApplyOriginalValues(ByVal Entry As ObjectStateEntry, ByVal Item As IObjectWithChangeTracker)
            Dim Original As OriginalValuesDictionary = Item.ChangeTracker.OriginalValues
            Dim Changed As Boolean = False

            For Each Member As EdmMember In Entry.CurrentValues.DataRecordInfo.RecordType.EdmType.MetadataProperties _
                                                 .Where(Function(p) p.Name = "Members").SelectMany(Function(p) CType(p.Value, IEnumerable(Of EdmMember)))
                If Original.ContainsKey(Member.Name) AndAlso TypeOf Member Is EdmProperty Then
                    Entry.SetModifiedProperty(Member.Name)
                    Changed = True
                End If
            Next

            If Not Changed Then
                Entry.ChangeState(EntityState.Modified)
            End If
        End Sub

        Private Function GetEntitySetName(ByVal context As ObjectContext, ByVal EntityType As Type) As String
            Dim Container As EntityContainer = context.MetadataWorkspace.GetEntityContainer(context.DefaultContainerName, DataSpace.CSpace)
            Dim CurrentType As Type = EntityType
            Do While CurrentType IsNot Nothing
                Dim TypeName As String = CurrentType.Name
                Dim EntitySet As EntitySetBase = Container.BaseEntitySets.FirstOrDefault(Function(s) s.ElementType.Name = TypeName)
                If EntitySet IsNot Nothing Then Return Container.Name & "." & EntitySet.Name
                CurrentType = CurrentType.BaseType
            Loop
            Throw New InvalidOperationException(String.Format("There is no entity set for type {0}", EntityType.Name))
        End Function

        ''' <summary>
        ''' Keeps the key values of references that are not foreign key columns (independent
        ''' associations) in the tracker's extended properties, so that they travel with the entity.
        ''' </summary>
        <Extension()>
        Public Sub StoreReferenceKeyValues(ByVal context As ObjectContext, ByVal entity As IObjectWithChangeTracker)
            If context Is Nothing Then
                Throw New ArgumentNullException("context")
            End If

            Dim Entry As ObjectStateEntry = Nothing
            If Not context.ObjectStateManager.TryGetObjectStateEntry(entity, Entry) Then Return

            For Each RelatedEnd As IRelatedEnd In Entry.RelationshipManager.GetAllRelatedEnds()
                Dim Reference As EntityReference = TryCast(RelatedEnd, EntityReference)
                If Reference Is Nothing OrElse Reference.EntityKey Is Nothing Then Continue For
                Dim Association As AssociationType = TryCast(RelatedEnd.RelationshipSet.ElementType, AssociationType)
                If Association Is Nothing OrElse Association.IsForeignKey Then Continue For

                For Each KeyValue As EntityKeyMember In Reference.EntityKey.EntityKeyValues
                    entity.ChangeTracker.ExtendedProperties(RelatedEnd.TargetRoleName & "." & KeyValue.Key) = KeyValue.Value
                Next
            Next
        End Sub

    End Module

End Namespace
