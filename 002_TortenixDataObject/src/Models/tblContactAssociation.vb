' Links two tblContact records as parent and child, and tracks changes to that link itself. It
' holds a generated association key, the two contact foreign keys and a navigation reference for
' each contact. Setting a navigation reference moves this object between the contacts' association
' collections, copies the contact's ContactID into the foreign key, and records the earlier
' reference as an original value. Setting a foreign key clears a reference whose ContactID no
' longer matches. While data contract deserialization runs, the IsDeserializing flag turns this
' fixup off, and tracking is switched on once deserialization ends.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.Manager.DataObject
Imports Newtonsoft.Json


Namespace Models
<Serializable(), DataContractAttribute(IsReference:=True), KnownType(GetType(tblContact))> _
Public Class tblContactAssociation
    Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Constructors"


    Public Sub New()


        AssociationID = Guid.NewGuid
        ' Nothing converts to Guid.Empty, which equals the fields' default value, so these two
        ' setters see no change and record nothing.
        ChildContactID = Nothing
        ParentContactID = Nothing


    End Sub

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' Returns the backing field directly, so it avoids the property getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._associationID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

        Return "Contact Association"


    End Function

    ''' <summary>
    ''' Only the two foreign keys are listed; AssociationID is left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim ltrProperties As New List(Of String)

        ltrProperties.Add("ParentContactID")
        ltrProperties.Add("ChildContactID")

        Return ltrProperties



    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' The lowercase comparison makes matching case-insensitive. A Nothing name throws a
        ' NullReferenceException from ToLower.
        Select Case ForeignKeyPropertyName.ToLower
            Case "parentcontactid"
                Return GetType(tblContact)
            Case "childcontactid"
                Return GetType(tblContact)
        End Select

        ' Any name other than the two foreign keys gets Nothing.
        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

        ' This is the parent-side collection name, even though contacts also hold a child-side
        ' collection of associations.
        Return "tblContactAssociationByParentContactID"

    End Function

    ''' <summary>
    ''' Always returns False and changes nothing, because this entity has no collections of its own.
    ''' A Nothing argument throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim entityType As Type = Entity.GetType()

        Return False

    End Function

    ''' <summary>
    ''' Always returns False, the same as AddEntityToCollection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim entityType As Type = Entity.GetType()

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' The copy is made by a data contract round trip, so it is deep: both referenced contacts
        ' and the tracker are copied too. IsReference lets cyclic contact links serialize, and the
        ' deserialization callbacks leave the clone with tracking enabled.
        Dim serializer As New DataContractSerializer(GetType(tblContactAssociation))

        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream; without this, ReadObject would start reading at the end of the
            ' written data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblContactAssociation)
        End Using

    End Function

    <DataMember()> _
    Public Property AssociationID() As Guid

        Get
            Return _associationID
        End Get

        Set(ByVal value As Guid)
            If (Not Object.Equals(_associationID, value)) Then
                ' A key may change only while tracking is off or the object is Added. For example,
                ' reassigning the key on a tracked Unchanged object throws.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'AssociationID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _associationID = value
                OnPropertyChanged("AssociationID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property ParentContactID() As Guid

        Get
            Return _parentContactID
        End Get

        Set(ByVal value As Guid)
            If (Not Object.Equals(_parentContactID, value)) Then
                ' The old value is recorded before it is overwritten, so the tracker keeps the
                ' value from before the change.
                ChangeTracker.RecordOriginalValue("ParentContactID", _parentContactID)
                If (Not IsDeserializing) Then
                    ' If the referenced contact's ContactID differs from the new key, the
                    ' reference is dropped so that key and reference can't disagree. That
                    ' assignment runs the fixup, which takes this object out of the contact's
                    ' collection. When the fixup itself copies ContactID here, the values match,
                    ' so the reference survives.
                    If (Me.tblContactByParentContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByParentContactID.ContactID, value)) Then
                        tblContactByParentContactID = Nothing
                    End If
                End If
                _parentContactID = value
                OnPropertyChanged("ParentContactID")
            End If
        End Set

    End Property
    <DataMember()> _
    Public Property ChildContactID() As Guid

        Get
            Return _childContactID
        End Get

        Set(ByVal value As Guid)
            If (Not Object.Equals(_childContactID, value)) Then
                ' Mirrors ParentContactID, but for the child-side key and reference.
                ChangeTracker.RecordOriginalValue("ChildContactID", _childContactID)
                If Not IsDeserializing Then
                    If (Me.tblContactByChildContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByChildContactID.ContactID, value)) Then
                        tblContactByChildContactID = Nothing
                    End If
                End If
                _childContactID = value
                OnPropertyChanged("ChildContactID")
            End If
        End Set
    End Property
    Private _associationID As Guid
    Private _parentContactID As Guid
    Private _childContactID As Guid

#End Region

#Region "Navigation Properties"
    <DataMember()> _
    Public Property tblContactByParentContactID() As tblContact

        Get
            Return Me._tblContactByParentContactID

        End Get

        Set

            ' Compares by reference, so assigning an equal but separate contact still counts as a
            ' change. The new reference is stored before the fixup runs, because the fixup reads
            ' the property.
            If (Not Object.ReferenceEquals(Me._tblContactByParentContactID, value)) Then
                Dim previousValue As tblContact = Me._tblContactByParentContactID
                Me._tblContactByParentContactID = value
                Me.FixuptblContactByParentContactID(previousValue)
                Me.OnNavigationPropertyChanged("tblContactByParentContactID")

            End If
        End Set

    End Property
    <DataMember()> _
    Public Property tblContactByChildContactID() As tblContact

        Get
            Return Me._tblContactByChildContactID

        End Get

        Set

            If (Not Object.ReferenceEquals(Me._tblContactByChildContactID, value)) Then
                Dim previousValue As tblContact = Me._tblContactByChildContactID
                Me._tblContactByChildContactID = value
                Me.FixuptblContactByChildContactID(previousValue)
                Me.OnNavigationPropertyChanged("tblContactByChildContactID")

            End If
        End Set

    End Property
    Private _tblContactByParentContactID As tblContact
    Private _tblContactByChildContactID As tblContact


#End Region

#Region "ChangeTracking"
    ''' <summary>
    ''' Unchanged moves to Modified, while Added and Deleted stay as they are, so a new or removed
    ''' row keeps its pending operation.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)

        If ChangeTracker.State <> ObjectState.Added AndAlso Not (ChangeTracker.State = ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If


        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' Raises the notification only. Navigation changes are tracked through the original values
    ''' that the fixups record.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' The event is private, so listeners must subscribe through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker

        Get

            ' The tracker is created lazily on first access, and the state handler is attached at
            ' once, so a Deleted transition always clears the navigation references.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)

            End If
            Return Me._changeTracker

        End Get

        Set(ByVal value As ObjectChangeTracker)
            If (Not Me._changeTracker Is Nothing) Then
                ' Removing with a new delegate works because delegates with the same target and
                ' method compare equal. This stops the old tracker from reaching this object.
                RemoveHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)

            End If
            Me._changeTracker = value
            If (Not Me._changeTracker Is Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)

            End If
        End Set

    End Property

    ''' <summary>
    ''' NonSerialized affects only serializers that read fields; the data contract copy travels
    ''' through the DataMember on the property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Clearing both references runs the fixups, which take this association out of both
        ' contacts' collections.
        If (e.NewState = ObjectState.Deleted) Then
            Me.ClearNavigationProperties()

        End If
    End Sub

#End Region

#Region "Deserialization Fixup"

    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Runs before members are populated, so the setters called during the read skip reference
    ''' clearing and fixups.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)

        Me.IsDeserializing = True

    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)

        Me.IsDeserializing = False
        ' Deserialized copies, including those from Clone, start out tracking changes.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Assigning Nothing goes through the navigation setters, so the fixups and notifications still
    ''' run.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblContactByParentContactID = Nothing
        Me.tblContactByChildContactID = Nothing
    End Sub
    Private _isDeserializing As Boolean

#End Region

#Region "Collection Fixup"

    Private Sub FixuptblContactByParentContactID(ByVal previousValue As tblContact)
        ' During a read the graph's links are being restored as they were, so the collections and
        ' keys are left alone.
        If Me.IsDeserializing Then
            Return
        End If
        ' Takes this association out of the previous parent contact's list.
        If (Not previousValue Is Nothing AndAlso previousValue.tblContactAssociationByParentContactID.Contains(Me)) Then
            previousValue.tblContactAssociationByParentContactID.Remove(Me)

        End If
        If Not Me.tblContactByParentContactID Is Nothing Then
            ' The Contains check prevents a duplicate entry when the contact side has already
            ' added this association.
            If Not Me.tblContactByParentContactID.tblContactAssociationByParentContactID.Contains(Me) Then
                Me.tblContactByParentContactID.tblContactAssociationByParentContactID.Add(Me)

            End If

            ' The key follows the reference; the ParentContactID setter then finds a matching
            ' ContactID and keeps the reference.
            Me.ParentContactID = Me.tblContactByParentContactID.ContactID

        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' Assigning back the recorded original drops the record, so the change is undone. For
            ' example, A to B records A, and then B to A finds A stored and removes the entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblContactByParentContactID") AndAlso ((Me.ChangeTracker.OriginalValues("tblContactByParentContactID") Is Me.tblContactByParentContactID)) Then
                Me.ChangeTracker.OriginalValues.Remove("tblContactByParentContactID")

            Else
                Me.ChangeTracker.RecordOriginalValue("tblContactByParentContactID", previousValue)

            End If

            ' A newly attached contact starts tracking too, so its own changes are recorded along
            ' with this one's.
            If Not Me.tblContactByParentContactID Is Nothing AndAlso Not Me.tblContactByParentContactID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContactByParentContactID.StartTracking()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the parent-side fixup, using the contact's child-side association collection and
    ''' ChildContactID.
    ''' </summary>
    Private Sub FixuptblContactByChildContactID(ByVal previousValue As tblContact)
        If Me.IsDeserializing Then
            Return
        End If

        If (Not previousValue Is Nothing AndAlso previousValue.tblContactAssociationByChildContactID.Contains(Me)) Then
            previousValue.tblContactAssociationByChildContactID.Remove(Me)

        End If
        If Not Me.tblContactByChildContactID Is Nothing Then
            If Not Me.tblContactByChildContactID.tblContactAssociationByChildContactID.Contains(Me) Then
                Me.tblContactByChildContactID.tblContactAssociationByChildContactID.Add(Me)

            End If

            Me.ChildContactID = Me.tblContactByChildContactID.ContactID

        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblContactByChildContactID") AndAlso ((Me.ChangeTracker.OriginalValues("tblContactByChildContactID") Is Me.tblContactByChildContactID)) Then
                Me.ChangeTracker.OriginalValues.Remove("tblContactByChildContactID")

            Else
                Me.ChangeTracker.RecordOriginalValue("tblContactByChildContactID", previousValue)

            End If

            If Not Me.tblContactByChildContactID Is Nothing AndAlso Not Me.tblContactByChildContactID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContactByChildContactID.StartTracking()

            End If
        End If
    End Sub

#End Region

End Class
End Namespace
