' Models a user tab record as a self-tracking entity: a Guid key, a function key, a tab key, a
' label, an archive flag and a child collection of tblUserField rows. Setters of the tracked
' properties hand the old value to the ChangeTracker and then call OnPropertyChanged, which moves
' the state to Modified unless it is Added or Deleted. Adding to or removing from the child
' collection runs FixuptblUserFields, which sets or clears each child's back-reference and records
' the change. Data contract deserialization sets a flag that suppresses that fixup and, once
' finished, enables tracking. Clone reuses the same serializer for a deep copy.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Namespace Models

    <DataContract(IsReference:=True)>
    <KnownType(GetType(Models.tblUserField))>
    <Serializable()>
    Public Class tblUserTab
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The string backing fields start as Nothing, so setting each to "" passes the
        ''' Object.Equals check and is recorded as a change. Archive = False matches the default
        ''' False, so nothing is recorded for it.
        ''' </summary>
        Public Sub New()
            UserTab = System.Guid.NewGuid
            TabKey = ""
            FunctionKey = ""
            Label = ""
            Archive = False
        End Sub

        ''' <summary>
        ''' A plain auto-property. It is serialized, but it records no original value, raises no
        ''' PropertyChanged and is not listed by GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PerminantDesignerTab As Boolean


#Region "IDMSEntity Interface"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userTab
        End Function

        ''' <summary>
        ''' Every instance returns the same fixed text.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Tab"
        End Function

        ''' <summary>
        ''' A new list is built on each call, so a caller may change it freely. UserTab and
        ''' PerminantDesignerTab are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Props As New List(Of String)
            Props.Add("FunctionKey")
            Props.Add("TabKey")
            Props.Add("Label")
            Props.Add("Archive")
            Return Props
        End Function

        ''' <summary>
        ''' Returns Nothing for every name. A Nothing argument throws a NullReferenceException at
        ''' ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim keyname As String = ForeignKeyPropertyName.ToLower
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The type test needs an exact match, so an instance of a type derived from tblUserField
        ''' returns False. The add goes through the lazily created collection, which fires
        ''' FixuptblUserFields and sets the child's back-reference.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim mytype As Type = Entity.GetType
            If mytype Is GetType(Models.tblUserField) Then
                tblUserFields.Add(CType(Entity, tblUserField))
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Returns True as soon as the type matches, even if the item was not in the collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim mytype As Type = Entity.GetType
            If mytype Is GetType(Models.tblUserField) Then
                tblUserFields.Remove(CType(Entity, tblUserField))
                Return True
            End If

            Return False
        End Function


#End Region


#Region "IClonable Interface"

        ''' <summary>
        ''' Because the contract uses IsReference, shared references in the graph stay shared in the
        ''' copy. The child rows and the ChangeTracker are data members, so they are copied too.
        ''' OnDeserializedMethod then enables tracking on the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            'this function returns a true clone, a new object that is independant of the object it is cloning
            Dim ObjectSerializer = New DataContractSerializer(GetType(tblUserTab))
            Using ms = New System.IO.MemoryStream()
                ObjectSerializer.WriteObject(ms, Me)
                ' The stream must be rewound to its start, or ReadObject would begin at the end of
                ' the written data.
                ms.Position = 0
                Return CType(ObjectSerializer.ReadObject(ms), tblUserTab)
            End Using
        End Function


#End Region


#Region "Primitive Properties"

        <DataMember()>
        Public Property UserTab() As System.Guid
            Get
                Return _userTab
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_userTab, value) Then
                    ' Key guard. For example, with tracking on and the state Unchanged, a new Guid
                    ' throws. With tracking off, or in the Added state, the change is allowed.
                    ' Unlike the other setters, this one records no original value.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserTab' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userTab = value
                    OnPropertyChanged("UserTab")
                End If
            End Set
        End Property
        Private _userTab As System.Guid

        <DataMember()>
        Public Property FunctionKey() As String
            Get
                Return _functionKey
            End Get
            Set(value As String)
                ' Object.Equals handles Nothing on either side. The original value is recorded
                ' before the field is overwritten so the tracker keeps the prior text.
                If Not Object.Equals(_functionKey, value) Then
                    ChangeTracker.RecordOriginalValue("FunctionKey", _functionKey)
                    _functionKey = value
                    OnPropertyChanged("FunctionKey")
                End If
            End Set
        End Property
        Private _functionKey As String

        <DataMember()>
        Public Property TabKey() As String
            Get
                Return _tabKey
            End Get
            Set(value As String)
                If Not Object.Equals(_tabKey, value) Then
                    ChangeTracker.RecordOriginalValue("TabKey", _tabKey)
                    _tabKey = value
                    OnPropertyChanged("TabKey")
                End If
            End Set
        End Property
        Private _tabKey As String

        <DataMember()>
        Public Property Label() As String
            Get
                Return _label
            End Get
            Set(value As String)
                If Not Object.Equals(_label, value) Then
                    ChangeTracker.RecordOriginalValue("Label", _label)
                    _label = value
                    OnPropertyChanged("Label")
                End If
            End Set
        End Property
        Private _label As String

        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                ' Both Booleans are boxed and compared by value.
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblUserFields() As TrackableCollection(Of tblUserField)
            Get
                ' Lazy creation means the getter never returns Nothing, and the handler is
                ' attached before the collection is first handed out.
                If _tblUserFields Is Nothing Then
                    _tblUserFields = New TrackableCollection(Of tblUserField)()
                    AddHandler _tblUserFields.CollectionChanged, AddressOf FixuptblUserFields
                End If
                Return _tblUserFields
            End Get
            Set(value As TrackableCollection(Of tblUserField))
                If Not Object.ReferenceEquals(_tblUserFields, value) Then
                    ' The whole collection can be swapped only while tracking is disabled.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' Moving the handler from the old collection to the new one stops the old
                    ' collection from changing this entity's children.
                    If _tblUserFields IsNot Nothing Then
                        RemoveHandler _tblUserFields.CollectionChanged, AddressOf FixuptblUserFields
                    End If
                    _tblUserFields = value
                    If _tblUserFields IsNot Nothing Then
                        AddHandler _tblUserFields.CollectionChanged, AddressOf FixuptblUserFields
                    End If
                    ' Replacing a navigation collection notifies listeners but does not mark the
                    ' entity Modified.
                    OnNavigationPropertyChanged("tblUserFields")

                End If
            End Set
        End Property
        Private _tblUserFields As TrackableCollection(Of tblUserField)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted are kept as they are. Every other state becomes Modified on any scalar
        ''' change.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so listeners subscribe only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get

                ' The handler is attached on creation and again whenever the tracker is replaced,
                ' so a move to the Deleted state always clears the child collection.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' This attribute affects only the binary serialization implied by Serializable. The data
        ''' contract still carries the tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub


        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before any members are read back, so collection events raised while the children
            ' are rebuilt skip the fixup.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' After deserialization the entity is tracked. From then on a key change throws unless
            ' the state is Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblUserFields.Clear()
        End Sub

#End Region

        ''' <summary>
        ''' For added rows, the child's back-reference is pointed here. When this entity is
        ''' tracking, an untracked child is started and the addition is recorded.
        ''' </summary>
        Private Sub FixuptblUserFields(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return

            If e.NewItems IsNot Nothing Then
                For Each item As tblUserField In e.NewItems
                    item.tblUserTab = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblUserFields", item)
                    End If
                Next
            End If

            ' For removed rows, the back-reference is cleared only if it still points here, so a
            ' row already moved to another tab keeps its new parent. The removal is recorded when
            ' tracking is on.
            If (e.OldItems IsNot Nothing) Then
                For Each item As tblUserField In e.OldItems
                    If Object.ReferenceEquals(item.tblUserTab, Me) Then
                        item.tblUserTab = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblUserFields", item)
                    End If
                Next
            End If
        End Sub

    End Class

End Namespace
