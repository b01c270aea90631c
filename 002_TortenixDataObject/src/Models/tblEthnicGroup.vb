' Represents an ethnic group lookup record as a self-tracking entity that owns three child
' collections: online tuition lines, governors and pupils. Each collection is created lazily, and
' its CollectionChanged event is wired to a fixup method. That method points added children back
' at this group, starts their tracking and records additions and removals in the ChangeTracker.
' Scalar setters record original values and call OnPropertyChanged, which marks an unchanged
' entity Modified. A tracker move to Deleted empties all three collections, and Clone copies the
' group and its collections through a DataContractSerializer round trip whose callbacks enable
' tracking on the copy.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Newtonsoft

Namespace Models

    ''' <summary>
    ''' IsReference lets objects that appear more than once in the graph be written once and
    ''' referenced; the KnownType entries list the child types the collections can hold.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblOnlineTuitionLine))>
    <KnownType(GetType(tblGovernor))>
    <KnownType(GetType(tblPupil))>
    Public Class tblEthnicGroup
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                ' The card text is the description itself, so a new group shows an empty string
                ' until EthnicGroupDsc is set.
                Return EthnicGroupDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return EthnicGroup
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "EthnicGroup"
            End Get
        End Property

        ''' <summary>
        ''' Routes through the Archive property, so only a real change records the original value
        ''' and marks the entity Modified.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive

        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive

        End Function

        Public Sub Delete() Implements IRecordCard.Delete
            ' Handed to MarkAsDeleted; if the tracker then reports Deleted,
            ' HandleObjectStateChanging empties the child collections.
            Me.MarkAsDeleted()

        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _ethnicGroup
        End Function

        ''' <summary>
        ''' What is the user record main view key
        ''' i.e. for pupil it's UPN
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Ethnic Group"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Names the editable scalar fields; the EthnicGroup key and the three child
            ' collections are left out, and a new list is returned on every call.
            Dim objList As List(Of String)
            objList = New List(Of String)
            objList.Add("EthnicGroupDsc")
            objList.Add("EMSCodes")
            objList.Add("Archive")
            objList.Add("Position")
            Return objList
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type _
            Implements IObjectWithChangeTracker.GetParentEntityType
            ' No name has a case here, so every call returns Nothing; the argument must not be
            ' Nothing because ToLower is called on it.
            Select Case ForeignKeyPropertyName.ToLower()

            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Return ""
        End Function


        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Dispatches on the exact runtime type, so a subclass of a child type matches no case
            ' and returns False. Adding to a collection raises CollectionChanged, so the matching
            ' fixup method links the child back to this group.
            Dim EntityType = Entity.GetType()
            Select Case EntityType
                Case GetType(tblOnlineTuitionLine)
                    tblOnlineTuitionLines.Add(CType(Entity, tblOnlineTuitionLine))
                    Return True
                Case GetType(tblGovernor)
                    tblGovernors.Add(CType(Entity, tblGovernor))
                    Return True
                Case GetType(tblPupil)
                    tblPupils.Add(CType(Entity, tblPupil))
                    Return True
            End Select
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Uses the same exact-type dispatch; True comes back for any listed type even when the
            ' entity was not in the collection, because the result of Remove is ignored.
            Dim EntityType = Entity.GetType()
            Select Case EntityType
                Case GetType(tblOnlineTuitionLine)
                    tblOnlineTuitionLines.Remove(CType(Entity, tblOnlineTuitionLine))
                    Return True
                Case GetType(tblGovernor)
                    tblGovernors.Remove(CType(Entity, tblGovernor))
                    Return True
                Case GetType(tblPupil)
                    tblPupils.Remove(CType(Entity, tblPupil))
                    Return True
            End Select
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' Deep copy through a memory round trip; the child collections are data members, so
            ' the copy carries them, and OnDeserializedMethod leaves the copy tracked.
            Dim ser As New Runtime.Serialization.DataContractSerializer(GetType(tblEthnicGroup))
            Using ms As New System.IO.MemoryStream()
                ser.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts from the beginning of what was written.
                ms.Position = 0
                Dim newobj = DirectCast(ser.ReadObject(ms), tblEthnicGroup)
                Return newobj
            End Using

        End Function

        Public Sub New()
            MyBase.New()
            ' Every instance gets its own new key; the description and codes start empty and
            ' Position starts at zero.
            EthnicGroup = Guid.NewGuid()
            EthnicGroupDsc = ""
            Position = 0
            EMSCodes = ""

        End Sub

#Region "Primitive Properties"
        <DataMember()>
        Public Property EthnicGroup As Guid
            Get
                Return _ethnicGroup
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_ethnicGroup, value) Then
                    ' The key can change only while tracking is off or the entity is Added; unlike
                    ' the employee key, there is no linked record to detach.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'EthnicGroup' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._ethnicGroup = value
                    OnPropertyChanged("EthnicGroup")
                End If
            End Set
        End Property
        Private _ethnicGroup As Guid

        <DataMember()>
        Public Property EthnicGroupDsc As String
            Get
                Return _ethnicGroupDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_ethnicGroupDsc, value) Then
                    ' The value before the edit is stored under the property name; EMSCodes,
                    ' Archive and Position follow the same pattern.
                    ChangeTracker.RecordOriginalValue("EthnicGroupDsc", _ethnicGroupDsc)
                    Me._ethnicGroupDsc = value
                    OnPropertyChanged("EthnicGroupDsc")
                End If
            End Set
        End Property
        Private _ethnicGroupDsc As String

        <DataMember()>
        Public Property EMSCodes As String
            Get
                Return _eMSCodes
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_eMSCodes, value) Then
                    ChangeTracker.RecordOriginalValue("EMSCodes", _eMSCodes)
                    Me._eMSCodes = value
                    OnPropertyChanged("EMSCodes")
                End If
            End Set
        End Property
        Private _eMSCodes As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    Me._archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        <DataMember()>
        Public Property Position As Short
            Get
                Return _position
            End Get
            Set(ByVal value As Short)
                ' Object.Equals compares the boxed Short values, so assigning the same number
                ' again records nothing and raises no event.
                If Not Object.Equals(_position, value) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    Me._position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As Short

#End Region
#Region "Navigation Properties"

        <DataMember()>
        Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
            Get
                ' Created on first read with its fixup hooked up, so callers can add children
                ' without checking for Nothing.
                If _tblOnlineTuitionLines Is Nothing Then
                    _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)()
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                Return _tblOnlineTuitionLines
            End Get
            Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
                ' Replacing the whole collection throws once tracking is on. The handler moves
                ' from the old collection to the new one, and items already inside the new
                ' collection get no fixup because no CollectionChanged is raised for them.
                If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblOnlineTuitionLines IsNot Nothing Then
                        RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    _tblOnlineTuitionLines = value
                    If _tblOnlineTuitionLines IsNot Nothing Then
                        AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineTuitionLines")
                End If
            End Set
        End Property
        Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)


        <DataMember()>
        Public Property tblGovernors As TrackableCollection(Of tblGovernor)
            Get
                If _tblGovernors Is Nothing Then
                    _tblGovernors = New TrackableCollection(Of tblGovernor)()
                    AddHandler _tblGovernors.CollectionChanged, AddressOf FixuptblGovernors
                End If
                Return _tblGovernors
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovernor))
                ' The governors collection follows the same replacement rules as
                ' tblOnlineTuitionLines.
                If Not Object.ReferenceEquals(_tblGovernors, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblGovernors IsNot Nothing Then
                        RemoveHandler _tblGovernors.CollectionChanged, AddressOf FixuptblGovernors
                    End If
                    _tblGovernors = value
                    If _tblGovernors IsNot Nothing Then
                        AddHandler _tblGovernors.CollectionChanged, AddressOf FixuptblGovernors
                    End If
                    OnNavigationPropertyChanged("tblGovernors")
                End If
            End Set
        End Property
        Private _tblGovernors As TrackableCollection(Of tblGovernor)

        <DataMember()>
        Public Property tblPupils As TrackableCollection(Of tblPupil)
            Get
                If _tblPupils Is Nothing Then
                    _tblPupils = New TrackableCollection(Of tblPupil)()
                    AddHandler _tblPupils.CollectionChanged, AddressOf FixuptblPupils
                End If
                Return _tblPupils
            End Get
            Set(ByVal value As TrackableCollection(Of tblPupil))
                ' The pupils collection follows the same replacement rules as
                ' tblOnlineTuitionLines.
                If Not Object.ReferenceEquals(_tblPupils, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPupils IsNot Nothing Then
                        RemoveHandler _tblPupils.CollectionChanged, AddressOf FixuptblPupils
                    End If
                    _tblPupils = value
                    If _tblPupils IsNot Nothing Then
                        AddHandler _tblPupils.CollectionChanged, AddressOf FixuptblPupils
                    End If
                    OnNavigationPropertyChanged("tblPupils")
                End If
            End Set
        End Property
        Private _tblPupils As TrackableCollection(Of tblPupil)

#End Region
#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept; any other state becomes Modified. For example, renaming
            ' a tracked Unchanged group makes it Modified, while changing Position on a deleted
            ' group leaves it Deleted.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' Replacing a collection only notifies listeners; it leaves the entity state
            ' untouched.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read with its state-change handler attached, so the getter
                ' never returns Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Swapping trackers moves the handler, so only the current tracker can trigger the
                ' delete cleanup.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted clears the child collections.
            If e.NewState = ObjectState.Deleted Then
                Me.ClearNavigationProperties()
            End If
        End Sub


#End Region
#Region "Deserialization Methods"
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' While this flag is set, the three fixup methods return at once, so filling the
            ' collections records nothing in the tracker and leaves the children's back-references
            ' unchanged.
            Me.IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is turned on only after the graph is built, so later edits to deserialized
            ' or cloned groups are recorded.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "ClearNavigationProperties"

        ''' <summary>
        ''' Clear all of the Entity Framework Navigation Properties
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' Each getter creates an empty collection when none exists, so these calls never act
            ' on Nothing.
            tblOnlineTuitionLines.Clear()
            tblGovernors.Clear()
            tblPupils.Clear()
        End Sub


#End Region
#Region "Association Fixup"

        Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Returns at once while deserializing, so loading does not record additions or rewrite
            ' links.
            If Me.IsDeserializing Then
                Return
            End If

            ' Each added line is pointed at this group; if the group is tracked, an untracked line
            ' starts tracking and the addition is recorded under the collection name.
            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineTuitionLine In e.NewItems
                    item.tblEthnicGroup = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOnlineTuitionLine In e.OldItems
                    ' A removed line is unlinked only if it still refers to this group, so a line
                    ' already moved to another group keeps that group. The removal is recorded
                    ' only when tracking is on.
                    If Object.ReferenceEquals(item.tblEthnicGroup, Me) Then
                        item.tblEthnicGroup = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblGovernors(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Works like FixuptblOnlineTuitionLines for governors, recording changes under
            ' "tblGovernors".
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGovernor In e.NewItems
                    item.tblEthnicGroup = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovernors", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovernor In e.OldItems
                    ' The same guard applies: a governor already reassigned to another group is
                    ' left alone.
                    If Object.ReferenceEquals(item.tblEthnicGroup, Me) Then
                        item.tblEthnicGroup = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovernors", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblPupils(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Works like FixuptblOnlineTuitionLines for pupils, recording changes under
            ' "tblPupils".
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupil In e.NewItems
                    item.tblEthnicGroup = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupils", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupil In e.OldItems
                    ' The same guard applies: a pupil already moved to another group keeps that
                    ' group.
                    If Object.ReferenceEquals(item.tblEthnicGroup, Me) Then
                        item.tblEthnicGroup = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupils", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
