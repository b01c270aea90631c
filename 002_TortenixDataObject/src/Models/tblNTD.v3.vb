' Defines a Guid-keyed entity that owns a one-to-one tblContact sharing the same key. It also
' carries an Archive flag and implements change tracking and property-change notification. The key
' setter, the contact setter and the constructor all lead into FixuptblContact. That method links
' both ends, copies ContactID into NTD and records the prior contact as an original value.
' Deserialization sets IsDeserializing to bypass the fixup and then enables tracking. A tracker
' move to Deleted clears the contact link through the same setter.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
<Serializable()>
<KnownType(GetType(tblContact))>
<DataContract(IsReference:=True)>
Public Class tblNTD
    Implements IRecordCard, Global.Tortenix.DataObject.Models.IObjectWithChangeTracker, Global.System.ComponentModel.INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' After tracking starts, changing the key throws unless the object is Added. Outside
    ''' deserialization, a value that no longer matches the linked contact's ContactID first unlinks
    ''' that contact, which runs the fixup on the old one.
    ''' </summary>
    <DataMember()>
    Public Property NTD As System.Guid
        Get
            Return _nTD
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_nTD, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New Global.System.InvalidOperationException("The property 'NTD' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                If Not IsDeserializing AndAlso tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                    tblContact = Nothing
                End If
                ' The key change itself is not recorded as an original value; OnPropertyChanged
                ' only adjusts the state.
                _nTD = value
                OnPropertyChanged("NTD")
            End If
        End Set
    End Property
    Private _nTD As Global.System.Guid

    <DataMember()>
    Public Property Archive As Boolean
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

    ''' <summary>
    ''' Reference comparison means reassigning the same instance is a no-op. In a tracked, non-Added
    ''' object a non-null contact must already carry ContactID equal to NTD, or the setter throws.
    ''' Setting Nothing is never refused.
    ''' </summary>
    <DataMember()>
    Public Property tblContact As Global.Tortenix.DataObject.Models.tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As Global.Tortenix.DataObject.Models.tblContact)
            If Not Object.ReferenceEquals(_tblContact, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    If Not Object.Equals(NTD, value.ContactID) Then
                        Throw New Global.System.InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                ' The previous contact is kept so the fixup can detach its back-link and record it
                ' as the original value.
                Dim previousValue = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As Global.Tortenix.DataObject.Models.tblContact

#End Region

#Region "DataBound Properties"

#End Region

#Region "ChangeTracking"

#If Not SILVERLIGHT Then

    ''' <summary>
    ''' Created lazily on first read. Swapping trackers unhooks the delete handler from the old one
    ''' before hooking the new one, so a replaced tracker no longer clears this object's link.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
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

    ''' <summary>
    ''' Setting the link to Nothing through the setter also clears the contact's back-reference via
    ''' FixuptblContact.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Not attached within this class; when the sender moves to Deleted, this object is marked
    ''' deleted as well.
    ''' </summary>
    Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

#End If

#End Region

#Region "IPOCO"

    Private Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The state becomes Modified unless the object is Added or Deleted, which keep their state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clearing the flag and enabling tracking last means a deserialized copy, including Clone's
    ''' result, starts out tracked.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' After NTD is seeded, assigning the contact runs the fixup, which replaces NTD with the
    ''' contact's ContactID. The following line copies NTD back to ContactID, so both ends share one
    ''' key. ContactCategory is then set to a fixed value.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        NTD = Guid.NewGuid
        tblContact = New tblContact
        tblContact.ContactID = NTD
        tblContact.ContactCategory = 4096
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblContact = Nothing
    End Sub

    ''' <summary>
    ''' Returns at once while deserializing.
    ''' </summary>
    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If
        ' The back-link of the old contact is cleared only if it still points here.
        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblNTD, Me) Then
            previousValue.tblNTD = Nothing
        End If
        If tblContact IsNot Nothing Then
            tblContact.tblNTD = Me
            ' In a tracked, non-Added object the setter has already checked that ContactID equals
            ' NTD, so this leaves the key unchanged.
            NTD = tblContact.ContactID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the contact being assigned is the stored original, the entry is removed because
            ' the link is back where it began. For example, A to B records A, and B back to A
            ' removes it.
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            ' Starts tracking on a newly attached contact that is not yet tracked.
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            ' tblContact is Nothing after deletion clears the link; the description is then "".
            If Me.tblContact Is Nothing Then Return ""
            ' Individuals read as LastName, a space, then FirstName; other contacts use
            ' ContactName.
            If Me.tblContact.Individual Then
                Return Me.tblContact.LastName & " " & Me.tblContact.FirstName
            Else
                Return Me.tblContact.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.NTD
        End Get
    End Property

    ''' <summary>
    ''' This column name is distinct from "NTD", which GetRecordKey returns.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "NTDID"
        End Get
    End Property

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Calls MarkAsDeleted. If that moves the tracker to Deleted, HandleObjectStateChanging clears
    ''' the contact link.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._nTD
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "NTD"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim PropertyList As New List(Of String)
        Call PropertyList.Add("Archive")
        Return PropertyList
    End Function

    ''' <summary>
    ''' ToLower makes the match case-insensitive, so only "ntd" in any casing maps to tblContact.
    ''' Other names yield Nothing, and a Nothing argument throws.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim ForeignKey As String = ForeignKeyPropertyName.ToLower
        Select Case ForeignKey
            Case "ntd"
                Return GetType(tblContact)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblNTD"
    End Function

    ''' <summary>
    ''' With only Case Else present, no entity type is accepted and the result is always False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Select Case EntityType.Name
            Case Else
                Return False
        End Select
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Select Case EntityType.Name
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Serializes into a memory stream, rewinds it and deserializes a copy. Because IsReference is
    ''' set and tblContact is a known, serialized member, the copy brings its own linked contact.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblNTD))
        Using MemoryStream As New MemoryStream
            Serializer.WriteObject(MemoryStream, Me)
            MemoryStream.Position = 0
            Dim CloneEntity As tblNTD = DirectCast(Serializer.ReadObject(MemoryStream), tblNTD)
            Return CloneEntity
        End Using
    End Function

#End Region

End Class
End Namespace
