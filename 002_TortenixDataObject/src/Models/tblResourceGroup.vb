' Holds one resource group record and keeps it consistent with its related records while an
' ObjectChangeTracker records the edits made to it. Scalar setters record the old value and mark
' the object Modified, and each foreign-key setter drops a loaded parent reference whose key no
' longer matches. Assigning a parent reference runs a Fixup method that moves Me between the
' parents' tblResourceGroups collections, copies the parent's key into the matching foreign-key
' property and records the replaced reference. The child collections raise CollectionChanged into
' handlers that point each added item back at Me. All of this is skipped while the
' DataContractSerializer rebuilds the object, and change tracking is switched on once it finishes.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference makes the serializer write each object once and refer back to it, which the graph
''' needs because parents and children hold references to this group and it holds references to
''' them. The KnownType list names every related type reachable through the navigation properties,
''' so Clone can write the whole graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblDepartment))>
<KnownType(GetType(tblLedgerCode))>
<KnownType(GetType(tblOnlineTuitionLine))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblResourceApplication))>
<KnownType(GetType(tblResourceCategory))>
<KnownType(GetType(tblVATCode))>
<KnownType(GetType(tblResourceType))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblGroupWaitingList))>
<KnownType(GetType(tblPupilWaitingList))>
Public Class tblResourceGroup
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Primary key. The ResourceGroup setter refuses to change it once tracking is on, unless the
    ''' state is Added.
    ''' </summary>
    Private _resourceGroup As Guid
    Private _resourceGroupDsc As String
    Private _accessories As String
    Private _resourceCategory As Guid
    ''' <summary>
    ''' The only optional foreign key. It is Nullable, so clearing tblActivityRate can also clear
    ''' this key, while the other foreign keys stay as Guids.
    ''' </summary>
    Private _activityRate As Nullable(Of Guid)
    Private _archive As Boolean
    Private _vATCode As Guid
    Private _ledgerCodeID As Guid
    Private _department As Guid
    ''' <summary>
    ''' Single parent references. Each one is paired with a Guid key field above, and the Fixup
    ''' methods keep the two in agreement.
    ''' </summary>
    Private _tblDepartment As tblDepartment
    Private _tblLedgerCode As tblLedgerCode
    ''' <summary>
    ''' Child collections stay Nothing until their property getter first runs. The getter creates
    ''' them and wires CollectionChanged to the matching Fixup handler.
    ''' </summary>
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
    Private _tblResourceCategory As tblResourceCategory
    Private _tblVATCode As tblVATCode
    Private _tblResourceTypes As TrackableCollection(Of tblResourceType)
    Private _tblActivityRate As tblActivityRate
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
    ''' <summary>
    ''' NonSerialized only keeps this field out of field-based serialization. Data contract
    ''' serialization reaches the tracker through the ChangeTracker property, which carries
    ''' DataMember.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. Setters and fixups read it
    ''' to skip cross-object work while members arrive in serializer order.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Only the first three assignments do anything. For Guid and Nullable(Of Guid), Nothing equals
    ''' the field default, so the last three setters see no change and return at once.
    ''' ResourceGroupDsc and Accessories move from Nothing to "", which runs their setters in full,
    ''' including RecordOriginalValue and OnPropertyChanged.
    ''' </summary>
    Public Sub New()
        ' This goes through the key setter, so it succeeds only while tracking is off or the state
        ' is Added. The getter creates the ChangeTracker here on first use.
        ResourceGroup = Guid.NewGuid
        ResourceGroupDsc = ""
        Accessories = ""
        LedgerCodeID = Nothing
        ResourceCategory = Nothing
        ActivityRate = Nothing
    End Sub

#Region " Record Card Interface Properties "
    ''' <summary>
    ''' Lets code written against IRecordCard show this record by its description without knowing
    ''' the concrete type.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return ResourceGroupDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return ResourceGroup
        End Get
    End Property

    ''' <summary>
    ''' Must stay in step with the ResourceGroup property name, since callers get the key column as
    ''' text from here.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ResourceGroup"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Goes through the Archive property rather than the field, so archiving is recorded as an
    ''' original-value change and marks the object Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Hands deletion to MarkAsDeleted. If that moves ChangeTracker to Deleted,
    ''' HandleObjectStateChanging clears every navigation property before the state change
    ''' completes.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the field directly, so it raises no events and touches no tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _resourceGroup
    End Function

    ''' <summary>
    ''' A fixed display label for this entity kind, unlike RecordCardDsc, which varies per record.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Resource Group"
    End Function

    ''' <summary>
    ''' Builds a new list on each call. It holds the eight editable scalar names, leaving out the
    ''' key ResourceGroup, the ChangeTracker and all navigation properties.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Result As New List(Of String)
        Result.Add("ResourceGroupDsc")
        Result.Add("Accessories")
        Result.Add("ResourceCategory")
        Result.Add("ActivityRate")
        Result.Add("Archive")
        Result.Add("VATCode")
        Result.Add("LedgerCodeID")
        Result.Add("Department")
        Return Result
    End Function

    ''' <summary>
    ''' Matching ignores case through ToLower, so "LedgerCodeID", "ledgercodeid" and "LEDGERCODEID"
    ''' all return tblLedgerCode. A Nothing argument throws a NullReferenceException from ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "department"
                Return GetType(tblDepartment)
            Case "ledgercodeid"
                Return GetType(tblLedgerCode)
            Case "resourcecategory"
                Return GetType(tblResourceCategory)
            Case "vatcode"
                Return GetType(tblVATCode)
            Case "activityrate"
                Return GetType(tblActivityRate)
        End Select
        ' Reached for any name that is not one of the five foreign keys, for example "Archive" or
        ' "ResourceGroupDsc".
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblResourceGroups"
    End Function

    ''' <summary>
    ''' Select Case compares Type values for equality, so only the exact six child types match and a
    ''' subclass falls through to False. Each Add fires CollectionChanged, so the Fixup handler also
    ''' sets the item's tblResourceGroup to Me and records the addition when tracking is on.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblOnlineTuitionLine)
                Me.tblOnlineTuitionLines.Add(CType(Entity, tblOnlineTuitionLine))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(CType(Entity, tblPupilApplication))
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(CType(Entity, tblResourceApplication))
                Return True
            Case GetType(tblResourceType)
                Me.tblResourceTypes.Add(CType(Entity, tblResourceType))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(CType(Entity, tblGroupWaitingList))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Add(CType(Entity, tblPupilWaitingList))
                Return True
        End Select
        ' Tells the caller the entity is not one of this group's child types and nothing was
        ' added.
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection. It returns True once the type matches, whether or not Remove
    ''' actually found the item in the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblOnlineTuitionLine)
                Me.tblOnlineTuitionLines.Remove(CType(Entity, tblOnlineTuitionLine))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(CType(Entity, tblPupilApplication))
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(CType(Entity, tblResourceApplication))
                Return True
            Case GetType(tblResourceType)
                Me.tblResourceTypes.Remove(CType(Entity, tblResourceType))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(CType(Entity, tblGroupWaitingList))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Remove(CType(Entity, tblPupilWaitingList))
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object and its reachable graph to memory and reading it
    ''' back. The copy's OnDeserializedMethod runs during ReadObject, so the clone comes back with
    ''' change tracking enabled no matter what this instance's setting was.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim dc As DataContractSerializer = New DataContractSerializer(GetType(tblResourceGroup))
            dc.WriteObject(ms, Me)
            ' WriteObject leaves the stream at its end, and ReadObject would otherwise find no
            ' data.
            ms.Position = 0
            Return CType(dc.ReadObject(ms), tblResourceGroup)
        End Using
    End Function

#Region " Primitive Properties "

    ''' <summary>
    ''' Key property. Unlike the other setters, it records no original value, because a key may only
    ''' change before the object is tracked or while it is still Added.
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroup() As Guid
        Get
            Return _resourceGroup
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_resourceGroup, value) Then
                ' An object in the Unchanged, Modified or Deleted state with tracking on cannot
                ' change its key. A newly Added one can.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ResourceGroup' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _resourceGroup = value
                OnPropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RecordOriginalValue runs before the field is overwritten, so the tracker receives the value
    ''' from before this edit.
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroupDsc() As String
        Get
            Return _resourceGroupDsc
        End Get
        Set(ByVal value As String)
            If Not Equals(_resourceGroupDsc, value) Then
                ChangeTracker.RecordOriginalValue("ResourceGroupDsc", _resourceGroupDsc)
                _resourceGroupDsc = value
                OnPropertyChanged("ResourceGroupDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Accessories() As String
        Get
            Return _accessories
        End Get
        Set(ByVal value As String)
            If Not Equals(_accessories, value) Then
                ChangeTracker.RecordOriginalValue("Accessories", _accessories)
                _accessories = value
                OnPropertyChanged("Accessories")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to tblResourceCategory. Changing it while a different category object is loaded
    ''' clears that reference, so the key and the reference never disagree.
    ''' </summary>
    <DataMember()>
    Public Property ResourceCategory() As Guid
        Get
            Return _resourceCategory
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_resourceCategory, value) Then
                ChangeTracker.RecordOriginalValue("ResourceCategory", _resourceCategory)
                ' While deserializing, the navigation property may not be restored yet. Clearing
                ' it then would also run fixups that the deserialization guard is meant to skip.
                If Not IsDeserializing Then
                    ' Only a mismatch clears it. When FixuptblResourceCategory copies the parent's
                    ' own key in here, the keys are equal and the reference survives.
                    If Me.tblResourceCategory IsNot Nothing AndAlso Not Equals(Me.tblResourceCategory.ResourceCategory, value) Then
                        Me.tblResourceCategory = Nothing
                    End If
                End If
                _resourceCategory = value
                OnPropertyChanged("ResourceCategory")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Equals on two empty Nullable values boxes both to Nothing and counts as equal, so clearing
    ''' an already empty key does nothing.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate() As Nullable(Of Guid)
        Get
            Return _activityRate
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                ' Same rule as ResourceCategory: a loaded tblActivityRate whose key differs from
                ' the new value is dropped, which also removes Me from its tblResourceGroups.
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain tracked flag, also reachable through SetArchive and GetArchive.
    ''' </summary>
    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to tblVATCode. A loaded VAT code object with a different key is dropped before
    ''' the new key is stored.
    ''' </summary>
    <DataMember()>
    Public Property VATCode() As Guid
        Get
            Return _vATCode
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_vATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                If Not IsDeserializing Then
                    If Me.tblVATCode IsNot Nothing AndAlso Not Equals(Me.tblVATCode.VATCode, value) Then
                        Me.tblVATCode = Nothing
                    End If
                End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares against the parent's LedgerCodeId property, whose name differs in case from this
    ''' property but holds the matching key.
    ''' </summary>
    <DataMember()>
    Public Property LedgerCodeID() As Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_ledgerCodeID, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                If Not IsDeserializing Then
                    If Me.tblLedgerCode IsNot Nothing AndAlso Not Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to tblDepartment, guarded the same way as the other Guid foreign keys.
    ''' </summary>
    <DataMember()>
    Public Property Department() As Guid
        Get
            Return _department
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                If Not IsDeserializing Then
                    If Me.tblDepartment IsNot Nothing AndAlso Not Equals(Me.tblDepartment.Department, value) Then
                        Me.tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property

#End Region

#Region " Navigation Properties "

    ''' <summary>
    ''' Uses reference identity, so assigning a different object with the same key still counts as a
    ''' change and runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblDepartment() As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(ByVal value As tblDepartment)
            If _tblDepartment IsNot value Then
                ' The old parent is kept because FixuptblDepartment needs it to remove Me from
                ' that parent's collection and to record it as the original value.
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                ' Navigation changes only raise PropertyChanged. They do not move the object to
                ' Modified; the foreign-key assignment inside the fixup does that.
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(ByVal value As tblLedgerCode)
            If _tblLedgerCode IsNot value Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading this property is enough to create the collection. Code such as
    ''' ClearNavigationProperties and AddEntityToCollection relies on that to avoid handling
    ''' Nothing.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineTuitionLines() As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
            ' Assigning the same instance is a no-op and is allowed even while tracking is on.
            If Not ReferenceEquals(_tblOnlineTuitionLines, value) Then
                ' Swapping a whole collection under tracking would bypass the per-item addition
                ' and removal records, so it is refused. The serializer and untracked code can
                ' still assign one.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' Unhooks the old collection first, so later edits to it no longer reach this
                ' object's fixup.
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

    ''' <summary>
    ''' Lazy child collection; same creation and swap rules as tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilApplication))
            If Not ReferenceEquals(_tblPupilApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilApplications IsNot Nothing Then
                    RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                _tblPupilApplications = value
                If _tblPupilApplications IsNot Nothing Then
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                OnNavigationPropertyChanged("tblPupilApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazy child collection; same creation and swap rules as tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceApplication))
            If Not ReferenceEquals(_tblResourceApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceApplications IsNot Nothing Then
                    RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                _tblResourceApplications = value
                If _tblResourceApplications IsNot Nothing Then
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                OnNavigationPropertyChanged("tblResourceApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent reference kept in step with ResourceCategory by FixuptblResourceCategory.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceCategory() As tblResourceCategory
        Get
            Return _tblResourceCategory
        End Get
        Set(ByVal value As tblResourceCategory)
            If _tblResourceCategory IsNot value Then
                Dim previousValue As tblResourceCategory = _tblResourceCategory
                _tblResourceCategory = value
                FixuptblResourceCategory(previousValue)
                OnNavigationPropertyChanged("tblResourceCategory")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent reference kept in step with VATCode by FixuptblVATCode.
    ''' </summary>
    <DataMember()>
    Public Property tblVATCode() As tblVATCode
        Get
            Return _tblVATCode
        End Get
        Set(ByVal value As tblVATCode)
            If _tblVATCode IsNot value Then
                Dim previousValue As tblVATCode = _tblVATCode
                _tblVATCode = value
                FixuptblVATCode(previousValue)
                OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazy child collection; same creation and swap rules as tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceTypes() As TrackableCollection(Of tblResourceType)
        Get
            If _tblResourceTypes Is Nothing Then
                _tblResourceTypes = New TrackableCollection(Of tblResourceType)
                AddHandler _tblResourceTypes.CollectionChanged, AddressOf FixuptblResourceTypes
            End If
            Return _tblResourceTypes
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceType))
            If Not ReferenceEquals(_tblResourceTypes, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceTypes IsNot Nothing Then
                    RemoveHandler _tblResourceTypes.CollectionChanged, AddressOf FixuptblResourceTypes
                End If
                _tblResourceTypes = value
                If _tblResourceTypes IsNot Nothing Then
                    AddHandler _tblResourceTypes.CollectionChanged, AddressOf FixuptblResourceTypes
                End If
                OnNavigationPropertyChanged("tblResourceTypes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent reference kept in step with ActivityRate. The fixup is called without skipKeys, so
    ''' clearing this reference also clears ActivityRate.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(ByVal value As tblActivityRate)
            If _tblActivityRate IsNot value Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazy child collection; same creation and swap rules as tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazy child collection; same creation and swap rules as tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property

#End Region

#Region " ChangeTracking "

    ''' <summary>
    ''' Added and Deleted are kept as they are, so an edit neither turns a new record into an update
    ''' nor revives a deleted one. Any other state becomes Modified before listeners hear of the
    ''' change.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Notifies binding listeners without touching the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but implementing the interface event, so subscribers attach through
    ''' INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created on first read, so the constructor's setter calls get a tracker. Every new or
    ''' assigned tracker is wired to HandleObjectStateChanging.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Moves the handler from the old tracker to the new one, so deletion of this object is
            ' still noticed and the old tracker no longer calls back.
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
    ''' Runs only for a move to Deleted. It detaches this group from every parent and child through
    ''' the normal setters, so each side's fixups run.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' The setter is Private so only the serialization callbacks below can change it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any DataMember is set, so the setters and fixups that run while members are
    ''' restored skip their cross-object work.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clears the flag first, so that enabling tracking happens with fixups active again. Every
    ''' deserialized instance, including each Clone result, comes out tracked.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Parent references are set to Nothing through their properties, so each fixup removes Me from
    ''' the old parent's collection. Child collections are read through their getters, so a
    ''' collection that was never created is made empty before Clear.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDepartment = Nothing
        Me.tblLedgerCode = Nothing
        tblOnlineTuitionLines.Clear()
        tblPupilApplications.Clear()
        tblResourceApplications.Clear()
        Me.tblResourceCategory = Nothing
        Me.tblVATCode = Nothing
        tblResourceTypes.Clear()
        Me.tblActivityRate = Nothing
        tblGroupWaitingLists.Clear()
        tblPupilWaitingLists.Clear()
    End Sub

#End Region

#Region " Association Fixup "

    ''' <summary>
    ''' Runs after _tblDepartment already holds the new value. It unlinks Me from the previous
    ''' department, links it to the new one, copies the key, and maintains the tracker's record of
    ''' the original reference.
    ''' </summary>
    Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If
        ' The Contains check avoids a redundant Remove, and so a second CollectionChanged round,
        ' when the parent has already dropped Me.
        If previousValue IsNot Nothing AndAlso previousValue.tblResourceGroups.Contains(Me) Then
            previousValue.tblResourceGroups.Remove(Me)
        End If
        If Me.tblDepartment IsNot Nothing Then
            If Not Me.tblDepartment.tblResourceGroups.Contains(Me) Then
                Me.tblDepartment.tblResourceGroups.Add(Me)
            End If
            ' For example, assigning a department whose key is D runs the Department setter with
            ' D. That setter sees tblDepartment.Department equal to D, keeps the reference,
            ' records the old key and marks the object Modified. When the reference is cleared,
            ' the key is left as it was.
            Department = Me.tblDepartment.Department
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Undo detection: changing A to B records A, and changing B back to A finds A as the
            ' stored original and removes the entry, so the reference no longer reads as changed.
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            ' A parent attached to a tracked child is made tracked as well.
            If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same unlink, link, key copy and original-value steps as FixuptblDepartment, applied to the
    ''' ledger code and LedgerCodeID.
    ''' </summary>
    Private Sub FixuptblLedgerCode(ByVal previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblResourceGroups.Contains(Me) Then
            previousValue.tblResourceGroups.Remove(Me)
        End If
        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblResourceGroups.Contains(Me) Then
                Me.tblLedgerCode.tblResourceGroups.Add(Me)
            End If
            LedgerCodeID = Me.tblLedgerCode.LedgerCodeId
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblDepartment, applied to the resource category and ResourceCategory.
    ''' </summary>
    Private Sub FixuptblResourceCategory(ByVal previousValue As tblResourceCategory)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblResourceGroups.Contains(Me) Then
            previousValue.tblResourceGroups.Remove(Me)
        End If
        If Me.tblResourceCategory IsNot Nothing Then
            If Not Me.tblResourceCategory.tblResourceGroups.Contains(Me) Then
                Me.tblResourceCategory.tblResourceGroups.Add(Me)
            End If
            ResourceCategory = Me.tblResourceCategory.ResourceCategory
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceCategory") AndAlso ChangeTracker.OriginalValues("tblResourceCategory") Is Me.tblResourceCategory Then
                ChangeTracker.OriginalValues.Remove("tblResourceCategory")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceCategory", previousValue)
            End If
            If Me.tblResourceCategory IsNot Nothing AndAlso Not Me.tblResourceCategory.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceCategory.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblDepartment, applied to the VAT code and VATCode.
    ''' </summary>
    Private Sub FixuptblVATCode(ByVal previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblResourceGroups.Contains(Me) Then
            previousValue.tblResourceGroups.Remove(Me)
        End If
        If Me.tblVATCode IsNot Nothing Then
            If Not Me.tblVATCode.tblResourceGroups.Contains(Me) Then
                Me.tblVATCode.tblResourceGroups.Add(Me)
            End If
            VATCode = Me.tblVATCode.VATCode
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode Then
                ChangeTracker.OriginalValues.Remove("tblVATCode")
            Else
                ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
            End If
            If Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblVATCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows FixuptblDepartment, except that a cleared reference also empties ActivityRate when
    ''' skipKeys is False, because this foreign key is nullable.
    ''' </summary>
    Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblResourceGroups.Contains(Me) Then
            previousValue.tblResourceGroups.Remove(Me)
        End If
        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblResourceGroups.Contains(Me) Then
                Me.tblActivityRate.tblResourceGroups.Add(Me)
            End If
            ActivityRate = Me.tblActivityRate.ActivityRate
        ElseIf Not skipKeys Then
            ActivityRate = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles CollectionChanged for tblOnlineTuitionLines. Added items are pointed at this group,
    ''' and removed items are let go only if they still point here.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.NewItems
                ' Sets the child's side of the link, so adding to this collection is enough to
                ' attach the child.
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A tracked parent turns tracking on for a new child before recording it, so
                    ' later edits to the child are captured too.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.OldItems
                ' An item that has already been moved to another group is left alone, so removing
                ' it here does not undo that move.
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblOnlineTuitionLines, for tblPupilApplications.
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.OldItems
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblOnlineTuitionLines, for tblResourceApplications.
    ''' </summary>
    Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.OldItems
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblOnlineTuitionLines, for tblResourceTypes.
    ''' </summary>
    Private Sub FixuptblResourceTypes(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceType In e.NewItems
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceTypes", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceType In e.OldItems
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceTypes", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblOnlineTuitionLines, for tblGroupWaitingLists.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.OldItems
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblOnlineTuitionLines, for tblPupilWaitingLists.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblResourceGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblResourceGroup, Me) Then
                    item.tblResourceGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
