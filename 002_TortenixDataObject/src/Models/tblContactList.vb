Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models
''' <summary>
''' A named list of contacts (mailing or call list); tblContactListMembers holds its members.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblContactListMember))> _
Public Class tblContactList
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property ContactListID() As Guid
        Get
            Return _contactListID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_contactListID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ContactListID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _contactListID = value
                OnPropertyChanged("ContactListID")
            End If
        End Set
    End Property
    Private _contactListID As Guid

    <DataMember()> _
    Public Property ContactListName() As String
        Get
            Return _contactListName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_contactListName, value) Then
                ChangeTracker.RecordOriginalValue("ContactListName", _contactListName)
                _contactListName = value
                OnPropertyChanged("ContactListName")
            End If
        End Set
    End Property
    Private _contactListName As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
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

    <DataMember()> _
    Public Property tblContactListMembers() As TrackableCollection(Of tblContactListMember)
        Get
            If _tblContactListMembers Is Nothing Then
                _tblContactListMembers = New TrackableCollection(Of tblContactListMember)()
                AddHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
            End If
            Return _tblContactListMembers
        End Get
        Set(ByVal value As TrackableCollection(Of tblContactListMember))
            If Not ReferenceEquals(_tblContactListMembers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblContactListMembers IsNot Nothing Then
                    RemoveHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
                End If
                _tblContactListMembers = value
                If _tblContactListMembers IsNot Nothing Then
                    AddHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
                End If
                OnNavigationPropertyChanged("tblContactListMembers")
            End If
        End Set
    End Property
    Private _tblContactListMembers As TrackableCollection(Of tblContactListMember)

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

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
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblContactListMembers.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblContactListMembers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblContactListMember In e.NewItems
                item.tblContactList = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblContactListMembers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblContactListMember In e.OldItems
                If ReferenceEquals(item.tblContactList, Me) Then
                    item.tblContactList = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblContactListMembers", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Constructors"

    Public Sub New()
        Me.ContactListID = System.Guid.NewGuid
        Me.ContactListName = String.Empty
    End Sub

#End Region

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return ContactListName
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ContactListID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ContactList"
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

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return Me._contactListID
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "ContactList"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim RecordProperties As New List(Of String)

        RecordProperties.Add("ContactListName")
        RecordProperties.Add("Archive")

        Return RecordProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IRecordCard.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return "tblContactList"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblContactListMember)
                Me.tblContactListMembers.Add(CType(Entity, tblContactListMember))
                Return True
        End Select

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblContactListMember)
                Me.tblContactListMembers.Remove(CType(Entity, tblContactListMember))
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a data contract round trip; OnDeserialized turns tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim serializer As New DataContractSerializer(GetType(tblContactList))

        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblContactList)
        End Using
    End Function
End Class
End Namespace
