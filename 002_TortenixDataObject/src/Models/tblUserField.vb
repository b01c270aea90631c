' Holds one user-defined field: its parent tab, its layout (top, left, width, height), its input
' limits (multi-line, maximum characters, minimum and maximum value) and an archive flag, keyed by
' a Guid. It links to one parent tab and to seven child collections of typed data values, value
' lists and list items. Each scalar setter compares the new value with the old one, records the
' old value in the ChangeTracker and raises PropertyChanged, which moves an unchanged entity to
' Modified. Navigation changes pass through the Fixup handlers, which keep both ends of each
' relationship in step, log additions and removals while tracking is on, and hook each child's
' cascade-delete handler to this entity's state-change event. Deserialization switches the fixups
' off through IsDeserializing and turns tracking on when it ends, and Clone depends on that.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.DataObject.ChangeTracking
Imports Tortenix.DataObject.Extensions

Namespace Models
''' <summary>
''' The KnownType list lets the DataContractSerializer resolve every child and parent type reachable
''' from the navigation properties. IsReference:=True writes shared objects once and refers back to
''' them. Without it, the parent-to-child-to-parent cycles here could not be serialized.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblUserDataBit))> _
<KnownType(GetType(tblUserDataInt))> _
<KnownType(GetType(tblUserDataReal))> _
<KnownType(GetType(tblUserDataSmallDateTime))> _
<KnownType(GetType(tblUserDataText))> _
<KnownType(GetType(tblUserDataValueList))> _
<KnownType(GetType(tblUserTab))> _
<KnownType(GetType(tblUserFieldValueListItem))> _
Public Class tblUserField
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "User defined Methods"
    ''' <summary>
    ''' Builds a new field with a freshly generated key and default layout and limit values, all
    ''' assigned through the public setters.
    ''' </summary>
    Public Sub New()
        ' Set the key Guid to a generated guid.
        ' so that it will be different from its default.
        UserField = Guid.NewGuid()
        ' Most of these values equal the fields' initial defaults (Guid.Empty, 0, False), so the
        ' setters' equality check skips them. UserField (empty Guid to new Guid) and Label
        ' (Nothing to "") differ from their defaults, so they run the full setter path, including
        ' RecordOriginalValue and OnPropertyChanged.
        UserTab = Guid.Empty
        Label = ""
        DataType = 0
        PositionTop = 0
        PositionLeft = 0
        Width = 0
        Height = 0
        MultiLine = False
        MaxValue = 0
        MaxCharacters = 0
        MinValue = 0
        Archive = False
    End Sub


    ''' <summary>
    ''' Returns the backing field directly rather than going through the UserField getter. The key
    ''' is the generated Guid unless it was replaced while tracking was off or the entity was in the
    ''' Added state.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _UserField
    End Function

    ''' <summary>
    ''' A fixed display name for this record type, the same for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "User Field"
    End Function

    ''' <summary>
    ''' Lists the twelve scalar columns that are bound to data. The key UserField and all navigation
    ''' properties are left out. The order here places MaxCharacters before MaxValue, unlike the
    ''' constructor, so callers that depend on position should use this list.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim columnList As New List(Of String)
        columnList.Add("UserTab")
        columnList.Add("Label")
        columnList.Add("DataType")
        columnList.Add("PositionTop")
        columnList.Add("PositionLeft")
        columnList.Add("Width")
        columnList.Add("Height")
        columnList.Add("MultiLine")
        columnList.Add("MaxCharacters")
        columnList.Add("MaxValue")
        columnList.Add("MinValue")
        columnList.Add("Archive")
        Return columnList
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the type of the entity it points at. The match ignores
    ''' case through ToLower, so "UserTab" and "USERTAB" both return tblUserTab. Any other name
    ''' returns Nothing. A Nothing argument fails on the ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "usertab"
                Return GetType(tblUserTab)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' A fixed plural name for this entity's set, returned as a literal.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblUserFields"
    End Function

    ''' <summary>
    ''' Routes a child entity to the matching child collection by its runtime type. Adding to the
    ''' collection raises CollectionChanged, so the matching Fixup handler sets the child's back
    ''' reference and records the addition.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim ObjectType As System.Type = Entity.GetType

        ' The types are compared for exact equality, so a subclass of a child type does not match
        ' any branch and falls through to False.
        If ObjectType = GetType(tblUserDataBit) Then
            tblUserDataBits.Add(CType(Entity, tblUserDataBit))
            Return True
        End If

        If ObjectType = GetType(tblUserDataInt) Then
            tblUserDataInts.Add(CType(Entity, tblUserDataInt))
            Return True
        End If

        If ObjectType = GetType(tblUserDataReal) Then
            tblUserDataReals.Add(CType(Entity, tblUserDataReal))
            Return True
        End If

        If ObjectType = GetType(tblUserDataSmallDateTime) Then
            tblUserDataSmallDateTimes.Add(CType(Entity, tblUserDataSmallDateTime))
            Return True
        End If

        If ObjectType = GetType(tblUserDataText) Then
            tblUserDataTexts.Add(CType(Entity, tblUserDataText))
            Return True
        End If

        If ObjectType = GetType(tblUserDataValueList) Then
            tblUserDataValueLists.Add(CType(Entity, tblUserDataValueList))
            Return True
        End If

        If ObjectType = GetType(tblUserFieldValueListItem) Then
            tblUserFieldValueListItems.Add(CType(Entity, tblUserFieldValueListItem))
            Return True
        End If

        ' False means the entity's type has no collection here. This includes tblUserTab, which is
        ' a single reference rather than a collection.
        Return False

    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection, dispatching on exact runtime type. Removing an item raises
    ''' CollectionChanged, and the Fixup handler then clears the child's back reference and logs the
    ''' removal.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim ObjectType As System.Type = Entity.GetType

        If ObjectType = GetType(tblUserDataBit) Then
            ' The Boolean returned by Remove is not checked. True therefore means the type
            ' matched, not that the item was actually present.
            tblUserDataBits.Remove(CType(Entity, tblUserDataBit))
            Return True
        End If

        If ObjectType = GetType(tblUserDataInt) Then
            tblUserDataInts.Remove(CType(Entity, tblUserDataInt))
            Return True
        End If

        If ObjectType = GetType(tblUserDataReal) Then
            tblUserDataReals.Remove(CType(Entity, tblUserDataReal))
            Return True
        End If

        If ObjectType = GetType(tblUserDataSmallDateTime) Then
            tblUserDataSmallDateTimes.Remove(CType(Entity, tblUserDataSmallDateTime))
            Return True
        End If

        If ObjectType = GetType(tblUserDataText) Then
            tblUserDataTexts.Remove(CType(Entity, tblUserDataText))
            Return True
        End If

        If ObjectType = GetType(tblUserDataValueList) Then
            tblUserDataValueLists.Remove(CType(Entity, tblUserDataValueList))
            Return True
        End If

        If ObjectType = GetType(tblUserFieldValueListItem) Then
            tblUserFieldValueListItems.Remove(CType(Entity, tblUserFieldValueListItem))
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this entity to a memory stream with the DataContractSerializer
    ''' and reading it back. Every DataMember reachable from here comes along: the child
    ''' collections, the parent tab and the ChangeTracker with its state and original values.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim dcs As New DataContractSerializer(GetType(tblUserField))
        Using ms As New MemoryStream
            dcs.WriteObject(ms, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            ms.Position = 0
            ' Deserialization runs OnDeserializedMethod on the copy, so the returned clone always
            ' comes back with change tracking enabled, whatever the source's setting.
            Return CType(dcs.ReadObject(ms), tblUserField)
        End Using

    End Function
    #End Region

    #Region "Primitive Properties"

    ''' <summary>
    ''' The primary key. It can be changed only while tracking is off or while the entity is in the
    ''' Added state. Unlike the other scalars, it records no original value.
    ''' </summary>
    <DataMember()> _
    Public Property UserField() As System.Guid
        Get
            Return _UserField
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(Me._UserField, value) Then
                ' For example, on an entity loaded and tracked in the Unchanged state, assigning a
                ' new Guid throws. On one created and marked Added, the assignment goes through.
                If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'UserField' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._UserField = value
                Me.OnPropertyChanged("UserField")
            End If
        End Set
    End Property
    Private _UserField As System.Guid

    ''' <summary>
    ''' Foreign key to the parent tab. It must stay consistent with the tblUserTab navigation
    ''' property.
    ''' </summary>
    <DataMember()> _
    Public Property UserTab() As System.Guid
        Get
            Return _UserTab
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(Me._UserTab, value) Then
                ' The old key is recorded before anything else changes, so the tracker sees the
                ' value as it was before this assignment.
                Me.ChangeTracker.RecordOriginalValue("UserTab", Me._UserTab)
                ' While deserializing, the key and the navigation reference can arrive in either
                ' order. Clearing the reference at that point would cut a link the serializer is
                ' still restoring.
                If Not Me.IsDeserializing Then
                    ' A loaded parent whose key no longer matches is dropped. Setting tblUserTab
                    ' to Nothing runs FixuptblUserTab, which takes this field out of the old tab's
                    ' collection. If the parent's key equals the new value, the reference is kept.
                    If (Me.tblUserTab IsNot Nothing AndAlso Not Object.Equals(Me.tblUserTab.UserTab, value)) Then
                        Me.tblUserTab = Nothing
                    End If
                End If
                Me._UserTab = value
                Me.OnPropertyChanged("UserTab")
            End If
        End Set
    End Property
    Private _UserTab As System.Guid

    ''' <summary>
    ''' Object.Equals compares strings by ordinal value. A change of case counts as a change, and
    ''' Nothing and "" are treated as different values.
    ''' </summary>
    <DataMember()> _
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(Me._Label, value) Then
                Me.ChangeTracker.RecordOriginalValue("Label", Me._Label)
                Me._Label = value
                Me.OnPropertyChanged("Label")
            End If
        End Set
    End Property
    Private _Label As String

    ''' <summary>
    ''' The same pattern applies to every scalar setter below: it does nothing when the value is
    ''' equal, and otherwise records the original, stores the new value and raises the change, which
    ''' can set the state to Modified.
    ''' </summary>
    <DataMember()> _
    Public Property DataType() As Short
        Get
            Return _DataType
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._DataType, value) Then
                Me.ChangeTracker.RecordOriginalValue("DataType", Me._DataType)
                Me._DataType = value
                Me.OnPropertyChanged("DataType")
            End If
        End Set
    End Property
    Private _DataType As Short

    <DataMember()> _
    Public Property PositionTop() As Short
        Get
            Return _PositionTop
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._PositionTop, value) Then
                Me.ChangeTracker.RecordOriginalValue("PositionTop", Me._PositionTop)
                Me._PositionTop = value
                Me.OnPropertyChanged("PositionTop")
            End If
        End Set
    End Property
    Private _PositionTop As Short

    <DataMember()> _
    Public Property PositionLeft() As Short
        Get
            Return _PositionLeft
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._PositionLeft, value) Then
                Me.ChangeTracker.RecordOriginalValue("PositionLeft", Me._PositionLeft)
                Me._PositionLeft = value
                Me.OnPropertyChanged("PositionLeft")
            End If
        End Set
    End Property
    Private _PositionLeft As Short

    <DataMember()> _
    Public Property Width() As Short
        Get
            Return _Width
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._Width, value) Then
                Me.ChangeTracker.RecordOriginalValue("Width", Me._Width)
                Me._Width = value
                Me.OnPropertyChanged("Width")
            End If
        End Set
    End Property
    Private _Width As Short

    <DataMember()> _
    Public Property Height() As Short
        Get
            Return _Height
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._Height, value) Then
                Me.ChangeTracker.RecordOriginalValue("Height", Me._Height)
                Me._Height = value
                Me.OnPropertyChanged("Height")
            End If
        End Set
    End Property
    Private _Height As Short

    <DataMember()> _
    Public Property MultiLine() As Boolean
        Get
            Return _MultiLine
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(Me._MultiLine, value) Then
                Me.ChangeTracker.RecordOriginalValue("MultiLine", Me._MultiLine)
                Me._MultiLine = value
                Me.OnPropertyChanged("MultiLine")
            End If
        End Set
    End Property
    Private _MultiLine As Boolean

    <DataMember()> _
    Public Property MaxCharacters() As Short
        Get
            Return _MaxCharacters
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(Me._MaxCharacters, value) Then
                Me.ChangeTracker.RecordOriginalValue("MaxCharacters", Me._MaxCharacters)
                Me._MaxCharacters = value
                Me.OnPropertyChanged("MaxCharacters")
            End If
        End Set
    End Property
    Private _MaxCharacters As Short

    ''' <summary>
    ''' Boxed Decimal values are compared by numeric value, so changing 1.0 to 1.00 counts as equal
    ''' and is not recorded as a modification.
    ''' </summary>
    <DataMember()> _
    Public Property MaxValue() As Decimal
        Get
            Return _MaxValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(Me._MaxValue, value) Then
                Me.ChangeTracker.RecordOriginalValue("MaxValue", Me._MaxValue)
                Me._MaxValue = value
                Me.OnPropertyChanged("MaxValue")
            End If
        End Set
    End Property
    Private _MaxValue As Decimal

    <DataMember()> _
    Public Property MinValue() As Decimal
        Get
            Return _MinValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(Me._MinValue, value) Then
                Me.ChangeTracker.RecordOriginalValue("MinValue", Me._MinValue)
                Me._MinValue = value
                Me.OnPropertyChanged("MinValue")
            End If
        End Set
    End Property
    Private _MinValue As Decimal

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _Archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(Me._Archive, value) Then
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._Archive)
                Me._Archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _Archive As Boolean

    #End Region

    #Region "Navigation Properties"

    ''' <summary>
    ''' The getter creates the collection on first read and subscribes FixuptblUserDataBits, so code
    ''' that only ever reads this property never sees Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataBits() As TrackableCollection(Of tblUserDataBit)
        Get
            If _tblUserDataBits Is Nothing Then
                _tblUserDataBits = New TrackableCollection(Of tblUserDataBit)()
                AddHandler _tblUserDataBits.CollectionChanged, AddressOf FixuptblUserDataBits
            End If
            Return _tblUserDataBits
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataBit))
            ' Replacing the collection with the same instance does nothing. Only a different
            ' reference goes through the rewiring below.
            If Not Object.ReferenceEquals(Me._tblUserDataBits, value) Then
                ' A whole collection can be swapped only while tracking is off, because a swap
                ' cannot be expressed as individual additions and removals in the tracker's log.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The old collection's fixup handler and its items' cascade-delete handlers are
                ' detached first. Otherwise the old children would still be deleted along with
                ' this entity, and edits to the old collection would still modify this one.
                If Me._tblUserDataBits IsNot Nothing Then
                    RemoveHandler _tblUserDataBits.CollectionChanged, AddressOf FixuptblUserDataBits
                    For Each item As tblUserDataBit In Me._tblUserDataBits
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserDataBits = value
                ' Items that are already in the new collection are hooked for cascade delete
                ' directly. Assigning the collection raises no CollectionChanged event, so the
                ' fixup handler does not run for them.
                If Me._tblUserDataBits IsNot Nothing Then
                    AddHandler _tblUserDataBits.CollectionChanged, AddressOf FixuptblUserDataBits
                    For Each item As tblUserDataBit In Me._tblUserDataBits
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                ' Only PropertyChanged is raised here. Navigation changes do not move this entity
                ' to Modified.
                Me.OnNavigationPropertyChanged("tblUserDataBits")
            End If
        End Set
    End Property
    Private _tblUserDataBits As TrackableCollection(Of tblUserDataBit)

    ''' <summary>
    ''' Same lazy creation and rewiring as tblUserDataBits, with FixuptblUserDataInts as the
    ''' handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataInts() As TrackableCollection(Of tblUserDataInt)
        Get
            If _tblUserDataInts Is Nothing Then
                _tblUserDataInts = New TrackableCollection(Of tblUserDataInt)()
                AddHandler _tblUserDataInts.CollectionChanged, AddressOf FixuptblUserDataInts
            End If
            Return _tblUserDataInts
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataInt))
            If Not Object.ReferenceEquals(Me._tblUserDataInts, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserDataInts IsNot Nothing Then
                    RemoveHandler _tblUserDataInts.CollectionChanged, AddressOf FixuptblUserDataInts
                    For Each item As tblUserDataInt In Me._tblUserDataInts
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserDataInts = value
                If Me._tblUserDataInts IsNot Nothing Then
                    AddHandler _tblUserDataInts.CollectionChanged, AddressOf FixuptblUserDataInts
                    For Each item As tblUserDataInt In Me._tblUserDataInts
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me.OnNavigationPropertyChanged("tblUserDataInts")
            End If
        End Set
    End Property
    Private _tblUserDataInts As TrackableCollection(Of tblUserDataInt)

    ''' <summary>
    ''' Same lazy creation and rewiring as tblUserDataBits, with FixuptblUserDataReals as the
    ''' handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataReals() As TrackableCollection(Of tblUserDataReal)
        Get
            If _tblUserDataReals Is Nothing Then
                _tblUserDataReals = New TrackableCollection(Of tblUserDataReal)()
                AddHandler _tblUserDataReals.CollectionChanged, AddressOf FixuptblUserDataReals
            End If
            Return _tblUserDataReals
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataReal))
            If Not Object.ReferenceEquals(Me._tblUserDataReals, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserDataReals IsNot Nothing Then
                    RemoveHandler _tblUserDataReals.CollectionChanged, AddressOf FixuptblUserDataReals
                    For Each item As tblUserDataReal In Me._tblUserDataReals
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserDataReals = value
                If Me._tblUserDataReals IsNot Nothing Then
                    AddHandler _tblUserDataReals.CollectionChanged, AddressOf FixuptblUserDataReals
                    For Each item As tblUserDataReal In Me._tblUserDataReals
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me.OnNavigationPropertyChanged("tblUserDataReals")
            End If
        End Set
    End Property
    Private _tblUserDataReals As TrackableCollection(Of tblUserDataReal)

    ''' <summary>
    ''' Same lazy creation and rewiring as tblUserDataBits, with FixuptblUserDataSmallDateTimes as
    ''' the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataSmallDateTimes() As TrackableCollection(Of tblUserDataSmallDateTime)
        Get
            If _tblUserDataSmallDateTimes Is Nothing Then
                _tblUserDataSmallDateTimes = New TrackableCollection(Of tblUserDataSmallDateTime)()
                AddHandler _tblUserDataSmallDateTimes.CollectionChanged, AddressOf FixuptblUserDataSmallDateTimes
            End If
            Return _tblUserDataSmallDateTimes
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataSmallDateTime))
            If Not Object.ReferenceEquals(Me._tblUserDataSmallDateTimes, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserDataSmallDateTimes IsNot Nothing Then
                    RemoveHandler _tblUserDataSmallDateTimes.CollectionChanged, AddressOf FixuptblUserDataSmallDateTimes
                    For Each item As tblUserDataSmallDateTime In Me._tblUserDataSmallDateTimes
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserDataSmallDateTimes = value
                If Me._tblUserDataSmallDateTimes IsNot Nothing Then
                    AddHandler _tblUserDataSmallDateTimes.CollectionChanged, AddressOf FixuptblUserDataSmallDateTimes
                    For Each item As tblUserDataSmallDateTime In Me._tblUserDataSmallDateTimes
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me.OnNavigationPropertyChanged("tblUserDataSmallDateTimes")
            End If
        End Set
    End Property
    Private _tblUserDataSmallDateTimes As TrackableCollection(Of tblUserDataSmallDateTime)

    ''' <summary>
    ''' Same lazy creation and rewiring as tblUserDataBits, with FixuptblUserDataTexts as the
    ''' handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataTexts() As TrackableCollection(Of tblUserDataText)
        Get
            If _tblUserDataTexts Is Nothing Then
                _tblUserDataTexts = New TrackableCollection(Of tblUserDataText)()
                AddHandler _tblUserDataTexts.CollectionChanged, AddressOf FixuptblUserDataTexts
            End If
            Return _tblUserDataTexts
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataText))
            If Not Object.ReferenceEquals(Me._tblUserDataTexts, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserDataTexts IsNot Nothing Then
                    RemoveHandler _tblUserDataTexts.CollectionChanged, AddressOf FixuptblUserDataTexts
                    For Each item As tblUserDataText In Me._tblUserDataTexts
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserDataTexts = value
                If Me._tblUserDataTexts IsNot Nothing Then
                    AddHandler _tblUserDataTexts.CollectionChanged, AddressOf FixuptblUserDataTexts
                    For Each item As tblUserDataText In Me._tblUserDataTexts
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me.OnNavigationPropertyChanged("tblUserDataTexts")
            End If
        End Set
    End Property
    Private _tblUserDataTexts As TrackableCollection(Of tblUserDataText)

    ''' <summary>
    ''' Unlike the other child collections, this setter only moves the CollectionChanged handler.
    ''' Its items are not connected to this entity's ObjectStateChanging event.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserDataValueLists() As TrackableCollection(Of tblUserDataValueList)
        Get
            If _tblUserDataValueLists Is Nothing Then
                _tblUserDataValueLists = New TrackableCollection(Of tblUserDataValueList)()
                AddHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
            End If
            Return _tblUserDataValueLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataValueList))
            If Not Object.ReferenceEquals(Me._tblUserDataValueLists, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserDataValueLists IsNot Nothing Then
                    RemoveHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
                End If

                Me._tblUserDataValueLists = value
                If Me._tblUserDataValueLists IsNot Nothing Then
                    AddHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
                End If

                Me.OnNavigationPropertyChanged("tblUserDataValueLists")
            End If
        End Set
    End Property
    Private _tblUserDataValueLists As TrackableCollection(Of tblUserDataValueList)

    ''' <summary>
    ''' Reference to the parent tab. Changes are synchronised with UserTab and with the tab's
    ''' tblUserFields collection through FixuptblUserTab.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserTab() As tblUserTab
        Get
            Return _tblUserTab
        End Get
        Set(ByVal value As tblUserTab)
            If Not ReferenceEquals(_tblUserTab, value) Then
                ' The previous parent is captured before the field is overwritten, because the
                ' fixup needs it to remove this field from the old tab's collection and to record
                ' it as the original value.
                Dim previousValue As tblUserTab = _tblUserTab
                _tblUserTab = value
                FixuptblUserTab(previousValue)
                Me.OnNavigationPropertyChanged("tblUserTab")
            End If
        End Set
    End Property
    Private _tblUserTab As tblUserTab

    ''' <summary>
    ''' Same lazy creation and rewiring as tblUserDataBits, with FixuptblUserFieldValueListItems as
    ''' the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblUserFieldValueListItems() As TrackableCollection(Of tblUserFieldValueListItem)
        Get
            If _tblUserFieldValueListItems Is Nothing Then
                _tblUserFieldValueListItems = New TrackableCollection(Of tblUserFieldValueListItem)()
                AddHandler _tblUserFieldValueListItems.CollectionChanged, AddressOf FixuptblUserFieldValueListItems
            End If
            Return _tblUserFieldValueListItems
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserFieldValueListItem))
            If Not Object.ReferenceEquals(Me._tblUserFieldValueListItems, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblUserFieldValueListItems IsNot Nothing Then
                    RemoveHandler _tblUserFieldValueListItems.CollectionChanged, AddressOf FixuptblUserFieldValueListItems
                    For Each item As tblUserFieldValueListItem In Me._tblUserFieldValueListItems
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me._tblUserFieldValueListItems = value
                If Me._tblUserFieldValueListItems IsNot Nothing Then
                    AddHandler _tblUserFieldValueListItems.CollectionChanged, AddressOf FixuptblUserFieldValueListItems
                    For Each item As tblUserFieldValueListItem In Me._tblUserFieldValueListItems
                        ' This is the principal end in an association that performs cascade deletes.
                        ' Update the event listner to refer to the new collection.
                        AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If

                Me.OnNavigationPropertyChanged("tblUserFieldValueListItems")
            End If
        End Set
    End Property
    Private _tblUserFieldValueListItems As TrackableCollection(Of tblUserFieldValueListItem)

    #End Region

    #Region "ChangeTracking"

    ''' <summary>
    ''' Marks the entity Modified for any scalar change unless it is Added or Deleted, and then
    ''' notifies listeners.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' For example, an Unchanged entity whose Width goes from 100 to 120 becomes Modified. A
        ' newly Added entity stays Added, so it will still be inserted rather than updated. A
        ' Deleted one stays Deleted.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies listeners. Reference and collection changes are logged by the Fixup methods
    ''' rather than by changing the state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and reachable only through the INotifyPropertyChanged interface, so
    ''' binding code must subscribe through that interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created on first read and subscribed to HandleObjectStateChanging. That is why the setters
    ''' above can call ChangeTracker without checking for Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Replacing the tracker moves the delete handler from the old tracker to the new one,
            ' so only the current tracker can cause navigation properties to be cleared.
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
    ''' NonSerialized only affects formatters that read fields directly. The DataContractSerializer
    ''' goes through the ChangeTracker DataMember property, so the tracker is still copied by Clone.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When this entity moves to Deleted, its links to the parent and all children are cleared, so
    ''' a deleted field no longer appears in its tab or owns any values.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. The UserTab setter and
    ''' every Fixup method check it to skip relationship maintenance while the serializer rebuilds
    ''' the graph.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any members are read, so every setter and collection handler called during
    ''' reading sees the flag set.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As Runtime.Serialization.StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clears the flag and then enables tracking. Every deserialized or cloned instance therefore
    ''' starts tracked, and later key changes are allowed only in the Added state.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As Runtime.Serialization.StreamingContext)
        IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each Clear goes through the collection's change handling, and setting tblUserTab to Nothing
    ''' runs FixuptblUserTab, so the children's back references and the parent's collection are
    ''' updated as well.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblUserDataBits.Clear()
        Me.tblUserDataInts.Clear()
        Me.tblUserDataReals.Clear()
        Me.tblUserDataSmallDateTimes.Clear()
        Me.tblUserDataTexts.Clear()
        Me.tblUserDataValueLists.Clear()
        Me.tblUserTab = Nothing
        Me.tblUserFieldValueListItems.Clear()
    End Sub

    ''' <summary>
    ''' Keeps the parent side and the UserTab key in line with a new tblUserTab value, and records
    ''' the change when tracking is on.
    ''' </summary>
    Private Sub FixuptblUserTab(previousValue As tblUserTab)
        ' During deserialization both ends are restored by the serializer, so nothing is adjusted
        ' or recorded.
        If IsDeserializing Then
            Return
        End If

        ' The Contains check avoids a second removal when the old tab has already dropped this
        ' field from its own collection.
        If Not previousValue Is Nothing AndAlso previousValue.tblUserFields.Contains(Me) Then
            previousValue.tblUserFields.Remove(Me)
        End If

        ' The Contains check keeps this field from being listed twice when the tab's collection
        ' already holds it.
        If (Me.tblUserTab IsNot Nothing) Then
            If Not Me.tblUserTab.tblUserFields.Contains(Me) Then
                Me.tblUserTab.tblUserFields.Add(Me)
            End If
            ' The key is copied from the parent. Because the parent's key then equals the new
            ' value, the UserTab setter keeps this reference instead of clearing it.
            Me.UserTab = Me.tblUserTab.UserTab
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original equals the new reference, the change has been undone. For
            ' example, moving from tab A to B and back to A removes the entry instead of recording
            ' A again.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblUserTab") AndAlso Me.ChangeTracker.OriginalValues("tblUserTab") Is Me.tblUserTab Then
                Me.ChangeTracker.OriginalValues.Remove("tblUserTab")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblUserTab", previousValue)
            End If
            ' A parent linked to a tracked field is also put under tracking, so later edits to the
            ' tab are logged too.
            If (Me.tblUserTab IsNot Nothing AndAlso Not Me.tblUserTab.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblUserTab.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles additions to and removals from tblUserDataBits. New items get this field as their
    ''' parent and are logged. Removed items lose the back reference and are logged as removals.
    ''' </summary>
    Private Sub FixuptblUserDataBits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataBit In e.NewItems
                ' Setting the item's back reference can run the item's own fixup. The Contains
                ' checks on both sides keep this from adding the item twice.
                item.tblUserField = Me
                ' Children are pulled into tracking only when this entity is tracked. Otherwise
                ' neither side logs the addition.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataBits", item)
                End If
                ' The item's HandleCascadeDelete now receives this entity's state changes, so
                ' deleting this field reaches its child values.
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataBit In e.OldItems
                ' The back reference is cleared only if it still points here. An item that has
                ' already been moved to another field keeps its new parent.
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataBits", item)
                End If
                ' The item is unhooked, so deleting this field later no longer affects a child
                ' that has been removed.
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling as FixuptblUserDataBits, applied to tblUserDataInts.
    ''' </summary>
    Private Sub FixuptblUserDataInts(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataInt In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataInts", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataInt In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataInts", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling as FixuptblUserDataBits, applied to tblUserDataReals.
    ''' </summary>
    Private Sub FixuptblUserDataReals(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataReal In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataReals", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataReal In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataReals", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling as FixuptblUserDataBits, applied to tblUserDataSmallDateTimes.
    ''' </summary>
    Private Sub FixuptblUserDataSmallDateTimes(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataSmallDateTime In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataSmallDateTimes", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataSmallDateTime In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataSmallDateTimes", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling as FixuptblUserDataBits, applied to tblUserDataTexts.
    ''' </summary>
    Private Sub FixuptblUserDataTexts(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataText In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataTexts", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataText In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataTexts", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets back references and logs additions and removals like the other handlers, but never
    ''' connects the items to this entity's ObjectStateChanging event.
    ''' </summary>
    Private Sub FixuptblUserDataValueLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserDataValueList In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataValueLists", item)
                End If
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserDataValueList In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataValueLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling as FixuptblUserDataBits, applied to tblUserFieldValueListItems.
    ''' </summary>
    Private Sub FixuptblUserFieldValueListItems(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
            For Each item As tblUserFieldValueListItem In e.NewItems
                item.tblUserField = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserFieldValueListItems", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If (Not e.OldItems Is Nothing) Then
            For Each item As tblUserFieldValueListItem In e.OldItems
                If ReferenceEquals(item.tblUserField, Me) Then
                    item.tblUserField = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserFieldValueListItems", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Backing field for IsDeserializing. It is not a DataMember, so it starts as False on every
    ''' instance and is set only by the serialization callbacks.
    ''' </summary>
    Private _isDeserializing As Boolean

    #End Region

End Class
End Namespace
