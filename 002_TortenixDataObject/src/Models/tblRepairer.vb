Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models
''' <summary>
''' Repairer record that shares its key with a contact: RepairerID must equal tblContact.ContactID.
''' tblResourceRepairs holds the repairs of resources done by this repairer.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblContact))> _
<KnownType(GetType(tblResourceRepair))> _
Public Class tblRepairer
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property RepairerID() As Guid
        Get
            Return _repairerID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_repairerID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'RepairerID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                If Not IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _repairerID = value
                OnPropertyChanged("RepairerID")
            End If
        End Set
    End Property
    Private _repairerID As Guid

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
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso _
                        ChangeTracker.State <> ObjectState.Added AndAlso _
                        value IsNot Nothing AndAlso Not Object.Equals(RepairerID, value.ContactID) Then
                    Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                End If
                Dim previousValue = Me._tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    <DataMember()> _
    Public Property tblResourceRepairs() As TrackableCollection(Of tblResourceRepair)
        Get
            If _tblResourceRepairs Is Nothing Then
                _tblResourceRepairs = New TrackableCollection(Of tblResourceRepair)()
                AddHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
            End If
            Return _tblResourceRepairs
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceRepair))
            If Not ReferenceEquals(_tblResourceRepairs, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceRepairs IsNot Nothing Then
                    RemoveHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
                End If
                _tblResourceRepairs = value
                If _tblResourceRepairs IsNot Nothing Then
                    AddHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
                End If
                OnNavigationPropertyChanged("tblResourceRepairs")
            End If
        End Set
    End Property
    Private _tblResourceRepairs As TrackableCollection(Of tblResourceRepair)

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

    ''' <summary>
    ''' Cascade handler: when the record it is attached to moves to Deleted, this record is marked
    ''' deleted as well.
    ''' </summary>
    Friend Sub [HandleCascadeDelete](ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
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
        Me.tblContact = Nothing
        tblResourceRepairs.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblRepairer, Me) Then
            previousValue.tblRepairer = Nothing
        End If

        If tblContact IsNot Nothing Then
            tblContact.tblRepairer = Me
            RepairerID = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso _
                (ChangeTracker.OriginalValues("tblContact") Is tblContact) Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblResourceRepairs(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceRepair In e.NewItems
                item.tblRepairer = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceRepairs", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceRepair In e.OldItems
                If ReferenceEquals(item.tblRepairer, Me) Then
                    item.tblRepairer = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceRepairs", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Constructors"

    Public Sub New()
        RepairerID = System.Guid.NewGuid()
        Me.tblContact = New tblContact
        Me.tblContact.ContactID = Me.RepairerID
    End Sub

#End Region

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            If Me.tblContact Is Nothing Then Return ""
            If Me.tblContact.Individual Then Return Me.tblContact.FirstName & " " & Me.tblContact.LastName
            Return Me.tblContact.ContactName
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.RepairerID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Repairer"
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
        Return Me._repairerID
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Repairer"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim RecordProperties As New List(Of String)

        RecordProperties.Add("Archive")

        Return RecordProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IRecordCard.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "repairerid"
                Return GetType(tblContact)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return "tblRepairer"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblResourceRepair)
                Me.tblResourceRepairs.Add(CType(Entity, tblResourceRepair))
                Return True
        End Select

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblResourceRepair)
                Me.tblResourceRepairs.Remove(CType(Entity, tblResourceRepair))
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a data contract round trip; OnDeserialized turns tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim serializer As New DataContractSerializer(GetType(tblRepairer))

        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblRepairer)
        End Using
    End Function
End Class
End Namespace
