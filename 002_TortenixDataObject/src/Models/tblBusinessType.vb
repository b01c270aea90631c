' Represents one business-type record as a serializable, self-tracking entity that also answers
' the generic IRecordCard queries. Scalar setters record original values and move the tracker to
' Modified. The tblContacts collection is hooked to FixuptblContacts, which sets or clears each
' contact's tblBusinessType back-reference and, while tracking is on, logs the change.
' Deserialization runs with IsDeserializing set, which silences that fixup, and ends by enabling
' tracking; a move to Deleted empties the contacts collection.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContact))>
Public Class tblBusinessType
    Implements IRecordCard
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region " Primitive Properties"

    ''' <summary>
    ''' Assigning through the properties rather than the fields runs their setters, which create the
    ''' change tracker lazily. Trace: _businessTypeDsc starts as Nothing, and Object.Equals(Nothing,
    ''' "") is False, so the description setter records Nothing as the original value and raises
    ''' PropertyChanged. _archive already defaults to False, so the Archive assignment finds equal
    ''' values and does nothing.
    ''' </summary>
    Public Sub New()
            MyBase.New()
            Me.BusinessType = System.Guid.NewGuid
            Me.BusinessTypeDsc = ""
            Me.Archive = False

        End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.BusinessTypeDsc
        End Get
    End Property
    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.BusinessType
        End Get
    End Property
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "BusinessType"
        End Get
    End Property
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As System.Guid Implements IRecordCard.EntityKey
        Return Me._businessType
    End Function
    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Business Type"
    End Function
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim D As New List(Of String)
        D.Add("BusinessTypeDsc")
        D.Add("Archive")
        Return D
    End Function

    ''' <summary>
    ''' The Select has only a Case Else, so every foreign-key name yields Nothing; a Nothing
    ''' argument fails at ToLower with a NullReferenceException before the Select is reached.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case Else
                Return Nothing
        End Select
    End Function
    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function
    ''' <summary>
    ''' Select Case on a Type compares the exact runtime type, so an instance of a class derived
    ''' from tblContact falls to Case Else and returns False. Added contacts reach FixuptblContacts
    ''' through the collection's CollectionChanged event, which sets their back-reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblContact)
                Me.tblContacts.Add(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' True only means the type matched; it is returned whether or not the entity was actually in
    ''' the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblContact)
                Me.tblContacts.Remove(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Deep-copies the graph by writing it to memory with DataContractSerializer and reading it
    ''' back. IsReference:=True keeps shared references and cycles, such as a contact pointing back
    ''' here, and KnownType lets tblContact instances be written. The copy passes through
    ''' OnDeserializedMethod, so it ends with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim serializer = New DataContractSerializer(GetType(tblBusinessType))
        Using ms = New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewinds after writing; without this ReadObject would start at the end of the stream
            ' and find no data.
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblBusinessType)
        End Using
    End Function

    <DataMember>
    Public Property BusinessType As Global.System.Guid
        Get
            Return Me._businessType
        End Get
        Set(value As Global.System.Guid)
            ' Example: once tracking is enabled, as it is after deserialization, a record in any
            ' state other than Added throws here when given a different Guid; assigning the same
            ' Guid is skipped by the equality check and never throws.
            If (Not Object.Equals(Me._businessType, value)) Then
                If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso me.ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException($"The property 'BusinessType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._businessType = value
                Me.OnPropertyChanged("BusinessType")
            End If
        End Set
    End Property
    Private _businessType As Global.System.Guid

    <DataMember>
    Public Property BusinessTypeDsc As String
        Get
            Return Me._businessTypeDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(Me._businessTypeDsc, value)) Then
                ' The old value is captured before the field is overwritten; swapping these two
                ' lines would record the new value as the original.
                Me.ChangeTracker.RecordOriginalValue("BusinessTypeDsc", Me._businessTypeDsc)
                Me._businessTypeDsc = value
                Me.OnPropertyChanged("BusinessTypeDsc")
            End If
        End Set
    End Property
    Private _businessTypeDsc As String

    <DataMember>
    Public Property Archive() As Boolean
        Get
            Return Me._archive
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(Me._archive, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                Me._archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region


#Region " Navigation Properties"

    <DataMember>
    Public Property tblContacts() As TrackableCollection(Of tblContact)
        Get
            ' Created on first read so the getter never returns Nothing, and the fixup handler is
            ' attached at the same moment so every later change to the collection maintains
            ' back-references.
            If (Me._tblContacts Is Nothing) Then
                Me._tblContacts = New TrackableCollection(Of tblContact)()
                AddHandler Me._tblContacts.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblContacts)
            End If
            Return Me._tblContacts
        End Get
        Set(value As TrackableCollection(Of tblContact))
            If (Not Object.ReferenceEquals(Me._tblContacts, value)) Then
                ' Replacing the whole collection is allowed only while tracking is off, e.g.
                ' during deserialization before OnDeserializedMethod runs; afterwards callers must
                ' add and remove items instead.
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Throw New InvalidOperationException($"Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' Unhooking the old collection stops its later changes from rewriting
                ' back-references on this record. RemoveHandler with a fresh delegate works
                ' because Visual Basic delegates compare equal when they share target and method.
                If (Not Me._tblContacts Is Nothing) Then
                    RemoveHandler Me._tblContacts.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblContacts)
                End If
                Me._tblContacts = value
                If (Not Me._tblContacts Is Nothing) Then
                    AddHandler Me._tblContacts.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblContacts)
                End If
                Me.OnNavigationPropertyChanged("tblContacts")
            End If
        End Set
    End Property
    Private _tblContacts As TrackableCollection(Of tblContact)


#End Region

#Region " Change Tracking"


    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted records keep their state; any other state becomes Modified on a scalar
        ' change.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)

            If (Not Me._changeTracker Is Nothing) Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
            End If
            Me._changeTracker = value
            If (Not Me._changeTracker Is Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization of this field; under
    ''' DataContractSerializer the tracker travels through the ChangeTracker property marked
    ''' DataMember, whose setter re-attaches the handler.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker


    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region " Deserialization Methods"

    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before any data member is populated, so FixuptblContacts ignores the collection
        ' being filled.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region


#Region " Clear Navigation Properties"

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblContacts.Clear()
    End Sub

#End Region

#Region "Fixup Colections"


    Private Sub FixuptblContacts(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Loaded contacts are neither re-pointed nor recorded as additions while the serializer
        ' fills the collection.
        If (Me.IsDeserializing) Then
            Return
        End If
        If (Not e.NewItems Is Nothing) Then
            For Each item As tblContact In e.NewItems
                item.tblBusinessType = Me
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContacts", item)
                End If
            Next
        End If
        If (Not e.OldItems Is Nothing) Then
            For Each item As tblContact In e.OldItems
                ' The back-reference is cleared only if it still points here; a contact already
                ' reassigned to another business type keeps its new parent.
                If (object.ReferenceEquals(item.tblBusinessType, Me)) Then

                    item.tblBusinessType = Nothing
                End If
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContacts", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class

End Namespace
