' Holds one group record as a self-tracking entity: scalar key and foreign-key properties,
' references to parent lookup records and to the contact that shares its key, and child
' collections of activity plans, members and waiting-list entries. Setters store the new value,
' record the old one on a shared ObjectChangeTracker and raise PropertyChanged, while the private
' Fixup methods keep both ends of each relationship and the matching foreign key in step. The
' deserialization callbacks turn the fixups off until every member has been read and then switch
' tracking on. The IRecordCard members expose the group for archiving and deletion.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models


Namespace Models

''' <summary>
''' IsReference keeps object identity during data-contract serialization, so the back references
''' between this group, its parents and its children are written once instead of looping forever.
''' The KnownType list names every entity type reachable through the navigation properties so the
''' serializer can read and write them.
''' </summary>
<Serializable>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityPlan))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblArea))>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblDepartment))>
<KnownType(GetType(tblFunding))>
<KnownType(GetType(tblGenre))>
<KnownType(GetType(tblLedgerCode))>
<KnownType(GetType(tblVATCode))>
<KnownType(GetType(tblGroupMember))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblTeacher))>
<KnownType(GetType(tblGroupWaitingList))>
Public Class tblGroup
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Primary key, shared with the related contact's ContactID; see the GroupId setter and
    ''' FixuptblContact.
    ''' </summary>
    Private _groupId As Guid
    Private _genre As Guid
    Private _chargeable As Boolean
    Private _notes As String
    Private _billingType As Guid
    Private _vATCode As Guid
    Private _gAEnabled As Boolean
    Private _ledgerCodeID As Guid
    ''' <summary>
    ''' Optional teacher key; Nothing means no teacher, and FixuptblTeacher sets it back to Nothing
    ''' when the tblTeacher reference is cleared.
    ''' </summary>
    Private _teacherID As Nullable(Of Guid)
    Private _department As Guid
    Private _area As Guid
    Private _funding As Guid
    ''' <summary>
    ''' Optional key of the default activity rate, kept in step with tblActivityRate the same way
    ''' TeacherID is kept in step with tblTeacher.
    ''' </summary>
    Private _defaultActivityRate As Nullable(Of Guid)
    Private _availableOnline As Boolean
    Private _archive As Boolean
    ''' <summary>
    ''' Child collections are created lazily by their property getters, and the getters hook the
    ''' matching Fixup handler at the same moment.
    ''' </summary>
    Private _tblActivityPlans As TrackableCollection(Of tblActivityPlan)
    Private _tblActivityRate As tblActivityRate
    Private _tblArea As tblArea
    Private _tblBillingType As tblBillingType
    Private _tblDepartment As tblDepartment
    Private _tblFunding As tblFunding
    Private _tblGenre As tblGenre
    Private _tblLedgerCode As tblLedgerCode
    Private _tblVATCode As tblVATCode
    Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)
    Private _tblContact As tblContact
    Private _tblTeacher As tblTeacher
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
    ''' <summary>
    ''' Excluded from [Serializable]-style serialization; under the data contract the tracker
    ''' travels through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod; while it is set, every
    ''' setter skips navigation clearing and every Fixup method returns at once.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Guid properties assigned Nothing become Guid.Empty, which equals the field's default, so
    ''' those assignments fail the Object.Equals test and change nothing; only GroupId, Chargeable
    ''' and Notes actually change here.
    ''' </summary>
    Public Sub New()
        ' Reading ChangeTracker inside the GroupId setter creates the tracker and hooks
        ' HandleObjectStateChanging, so every new group has a tracker from this line on.
        GroupId = Guid.NewGuid()
        BillingType = Nothing
        LedgerCodeID = Nothing
        Genre = Nothing
        ' Goes through the setter, so the False default is recorded as an original value and
        ' OnPropertyChanged runs.
        Chargeable = True
        GAEnabled = False
        TeacherID = Nothing
        Department = Nothing
        Area = Nothing
        Funding = Nothing
        Notes = ""
    End Sub

    ''' <summary>
    ''' The record-card members return fixed text for this entity type; RecordCardID reuses GroupId,
    ''' so the card key and the entity key are always the same value.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return "Group"
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return GroupId
        End Get
    End Property

    ''' <summary>
    ''' GetArchive and SetArchive go through the Archive property, so an archive change made through
    ''' the interface is tracked like any other edit.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Whether the linked contact is deleted as well depends on ContactCategory: Xor with 16 gives
    ''' 0 when the category equals 16, so category 16 deletes both the contact and the group, while
    ''' category 17 gives 1 and deletes only the group. tblContact must be set before this is
    ''' called.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        If (Me.tblContact.ContactCategory Xor 16) > 0 Then
            '# We've got the wrong group so just return
            Me.MarkAsDeleted()
            Exit Sub
        End If
        ' The contact is marked first and this group second.
        Me.tblContact.MarkAsDeleted()
        Me.MarkAsDeleted()
    End Sub

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "GroupId"
        End Get
    End Property

    ''' <summary>
    ''' Returns the backing field directly, so no tracker is created as a side effect.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _groupId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Group"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, holding the 14 editable scalar properties; GroupId is left
    ''' out because it is the key.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lstDataboundProperties As New List(Of String)
        With lstDataboundProperties
            .Add("Genre")
            .Add("Chargeable")
            .Add("Notes")
            .Add("BillingType")
            .Add("VATCode")
            .Add("GAEnabled")
            .Add("LedgerCodeID")
            .Add("TeacherID")
            .Add("Department")
            .Add("Area")
            .Add("Funding")
            .Add("DefaultActivityRate")
            .Add("AvailableOnline")
            .Add("Archive")
        End With
        Return lstDataboundProperties
    End Function


    ''' <summary>
    ''' Matching ignores case: "LedgerCodeID" becomes "ledgercodeid" and returns tblLedgerCode,
    ''' while a name that is not a foreign key, such as "Chargeable", returns Nothing. A Nothing
    ''' argument throws when ToLower is called.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "defaultactivityrate"
                Return GetType(tblActivityRate)
            Case "area"
                Return GetType(tblArea)
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "department"
                Return GetType(tblDepartment)
            Case "funding"
                Return GetType(tblFunding)
            Case "genre"
                Return GetType(tblGenre)
            Case "ledgercodeid"
                Return GetType(tblLedgerCode)
            Case "vatcode"
                Return GetType(tblVATCode)
            ' GroupId is both the key and the foreign key to the contact, so it maps to
            ' tblContact.
            Case "groupid"
                Return GetType(tblContact)
            Case "teacherid"
                Return GetType(tblTeacher)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGroups"
    End Function

    ''' <summary>
    ''' The Select Case compares Type objects with =, so only the exact types listed match; any
    ''' other type, subclasses included, returns False and leaves the collections unchanged.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblActivityPlan)
                ' The add raises CollectionChanged, and FixuptblActivityPlans then sets the item's
                ' tblGroup and records the addition when tracking is on.
                Me.tblActivityPlans.Add(CType(Entity, tblActivityPlan)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case GetType(tblGroupMember)
                Me.tblGroupMembers.Add(CType(Entity, tblGroupMember)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(CType(Entity, tblGroupWaitingList)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns True whenever the type matches, whether or not the entity was actually in the
    ''' collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblActivityPlan)
                ' The removal raises CollectionChanged, and FixuptblActivityPlans then clears the
                ' item's tblGroup if it still points here.
                Me.tblActivityPlans.Remove(CType(Entity, tblActivityPlan)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case GetType(tblGroupMember)
                Me.tblGroupMembers.Remove(CType(Entity, tblGroupMember)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(CType(Entity, tblGroupWaitingList)) 'This will automatically update the foreign key or other related keys in the Entity 
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Deep copy by writing this object with DataContractSerializer and reading it back; the whole
    ''' graph reachable through the data members is copied, and because the deserialization
    ''' callbacks run, the copy ends with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dataContractSerializer As New DataContractSerializer(GetType(tblGroup))
        Using stream As New System.IO.MemoryStream()
            dataContractSerializer.WriteObject(stream, Me)
            ' The stream must be rewound to the start, otherwise ReadObject would begin reading at
            ' the end of what was just written.
            stream.Position = 0
            Return CType(dataContractSerializer.ReadObject(stream), tblGroup)
        End Using
    End Function

#Region "Primitive Properties"

    <DataMember>
    Public Property GroupId As Guid
        Get
            Return _groupId
        End Get
        Set(value As Guid)
            ' Object.Equals boxes both sides, so for Guid and Boolean it compares values, and
            ' assigning the current value raises no event and records nothing.
            If Not Object.Equals(_groupId, value) Then
                ' A key change is allowed only while tracking is off or the group is still Added,
                ' because an existing row is identified by this value.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'GroupId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' A loaded contact whose ContactID no longer matches the new key is detached,
                ' which runs FixuptblContact with the old contact as previousValue.
                If Not IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _groupId = value
                OnPropertyChanged("GroupId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Scalar foreign-key pattern: record the old value, drop the navigation reference if it now
    ''' points at a different parent, then store the value and raise the change. Example: with
    ''' tblGenre loaded for genre A, setting Genre to B sets tblGenre to Nothing, so the reference
    ''' and the key cannot disagree.
    ''' </summary>
    <DataMember>
    Public Property Genre As Guid
        Get
            Return _genre
        End Get
        Set(value As Guid)
            If Not Object.Equals(_genre, value) Then
                ' The old value is recorded before the field changes, so the tracker receives the
                ' value the group had before this edit.
                ChangeTracker.RecordOriginalValue("Genre", _genre)
                ' Skipped during deserialization because members can arrive in any order, and
                ' clearing the reference here could discard a parent that has just been read.
                If Not IsDeserializing Then
                    If Me.tblGenre IsNot Nothing AndAlso Not Object.Equals(Me.tblGenre.Genre, value) Then
                        Me.tblGenre = Nothing
                    End If
                End If
                _genre = value
                OnPropertyChanged("Genre")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain scalar with no related entity: only the original value and the change event are
    ''' handled.
    ''' </summary>
    <DataMember>
    Public Property Chargeable As Boolean
        Get
            Return _chargeable
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_chargeable, value) Then
                ChangeTracker.RecordOriginalValue("Chargeable", _chargeable)
                _chargeable = value
                OnPropertyChanged("Chargeable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Object.Equals treats Nothing and "" as different, so switching between them counts as a
    ''' change.
    ''' </summary>
    <DataMember>
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property

    <DataMember>
    Public Property BillingType As Guid
        Get
            Return _billingType
        End Get
        Set(value As Guid)
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property

    <DataMember>
    Public Property VATCode As Guid
        Get
            Return _vATCode
        End Get
        Set(value As Guid)
            If Not Object.Equals(_vATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                If Not IsDeserializing Then
                    If Me.tblVATCode IsNot Nothing AndAlso Not Object.Equals(Me.tblVATCode.VATCode, value) Then
                        Me.tblVATCode = Nothing
                    End If
                End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property

    <DataMember>
    Public Property GAEnabled As Boolean
        Get
            Return _gAEnabled
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_gAEnabled, value) Then
                ChangeTracker.RecordOriginalValue("GAEnabled", _gAEnabled)
                _gAEnabled = value
                OnPropertyChanged("GAEnabled")
            End If
        End Set
    End Property

    <DataMember>
    Public Property LedgerCodeID As Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_ledgerCodeID, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                If Not IsDeserializing Then
                    If Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable key: comparing Nothing with a Guid is unequal, so setting a teacher on a group that
    ''' had none, or clearing one, always records and notifies.
    ''' </summary>
    <DataMember>
    Public Property TeacherID As Nullable(Of Guid)
        Get
            Return _teacherID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If Not IsDeserializing Then
                    If Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value) Then
                        Me.tblTeacher = Nothing
                    End If
                End If
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Department As Guid
        Get
            Return _department
        End Get
        Set(value As Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                If Not IsDeserializing Then
                    If Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value) Then
                        Me.tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Area As Guid
        Get
            Return _area
        End Get
        Set(value As Guid)
            If Not Object.Equals(_area, value) Then
                ChangeTracker.RecordOriginalValue("Area", _area)
                If Not IsDeserializing Then
                    If Me.tblArea IsNot Nothing AndAlso Not Object.Equals(Me.tblArea.Area, value) Then
                        Me.tblArea = Nothing
                    End If
                End If
                _area = value
                OnPropertyChanged("Area")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Funding As Guid
        Get
            Return _funding
        End Get
        Set(value As Guid)
            If Not Object.Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Genre, but against tblActivityRate.ActivityRate; Nothing is a valid value
    ''' meaning no default rate.
    ''' </summary>
    <DataMember>
    Public Property DefaultActivityRate As Nullable(Of Guid)
        Get
            Return _defaultActivityRate
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_defaultActivityRate, value) Then
                ChangeTracker.RecordOriginalValue("DefaultActivityRate", _defaultActivityRate)
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _defaultActivityRate = value
                OnPropertyChanged("DefaultActivityRate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property AvailableOnline As Boolean
        Get
            Return _availableOnline
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_availableOnline, value) Then
                ChangeTracker.RecordOriginalValue("AvailableOnline", _availableOnline)
                _availableOnline = value
                OnPropertyChanged("AvailableOnline")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backs GetArchive and SetArchive, so archiving through the record-card interface marks the
    ''' group Modified.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Collection navigation: the getter never returns Nothing, because it creates an empty
    ''' collection and hooks FixuptblActivityPlans on first use.
    ''' </summary>
    <DataMember>
    Public Property tblActivityPlans As TrackableCollection(Of tblActivityPlan)
        Get
            If _tblActivityPlans Is Nothing Then
                _tblActivityPlans = New TrackableCollection(Of tblActivityPlan)
                AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
            End If
            Return _tblActivityPlans
        End Get
        Set(value As TrackableCollection(Of tblActivityPlan))
            If Not ReferenceEquals(_tblActivityPlans, value) Then
                ' Swapping the whole collection is refused while tracking is on, because the
                ' tracker records additions and removals per item and a swap would bypass that.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is moved from the old collection to the new one so only the current
                ' collection drives fixup; items already inside the new collection get no fixup,
                ' since no CollectionChanged event is raised for them.
                If _tblActivityPlans IsNot Nothing Then
                    RemoveHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                _tblActivityPlans = value
                If _tblActivityPlans IsNot Nothing Then
                    AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                OnNavigationPropertyChanged("tblActivityPlans")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference navigation pattern: store the new value first, then let the Fixup method update
    ''' the old and new parents' tblGroups and the foreign key, then notify.
    ''' </summary>
    <DataMember>
    Public Property tblActivityRate As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            If _tblActivityRate IsNot value Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                ' skipKeys False means clearing the reference also clears DefaultActivityRate.
                FixuptblActivityRate(previousValue, False)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblArea As tblArea
        Get
            Return _tblArea
        End Get
        Set(value As tblArea)
            If _tblArea IsNot value Then
                Dim previousValue As tblArea = _tblArea
                _tblArea = value
                ' FixuptblArea has no skipKeys path, so setting tblArea to Nothing leaves Area
                ' unchanged; the same holds for the other non-nullable Guid keys.
                FixuptblArea(previousValue)
                OnNavigationPropertyChanged("tblArea")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblBillingType As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            If _tblBillingType IsNot value Then
                Dim previousValue As tblBillingType = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblDepartment As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(value As tblDepartment)
            If _tblDepartment IsNot value Then
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblFunding As tblFunding
        Get
            Return _tblFunding
        End Get
        Set(value As tblFunding)
            If _tblFunding IsNot value Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblGenre As tblGenre
        Get
            Return _tblGenre
        End Get
        Set(value As tblGenre)
            If _tblGenre IsNot value Then
                Dim previousValue As tblGenre = _tblGenre
                _tblGenre = value
                FixuptblGenre(previousValue)
                OnNavigationPropertyChanged("tblGenre")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblLedgerCode As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            If _tblLedgerCode IsNot value Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblVATCode As tblVATCode
        Get
            Return _tblVATCode
        End Get
        Set(value As tblVATCode)
            If _tblVATCode IsNot value Then
                Dim previousValue As tblVATCode = _tblVATCode
                _tblVATCode = value
                FixuptblVATCode(previousValue)
                OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblGroupMembers As TrackableCollection(Of tblGroupMember)
        Get
            If _tblGroupMembers Is Nothing Then
                _tblGroupMembers = New TrackableCollection(Of tblGroupMember)
                AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
            End If
            Return _tblGroupMembers
        End Get
        Set(value As TrackableCollection(Of tblGroupMember))
            If Not ReferenceEquals(_tblGroupMembers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupMembers IsNot Nothing Then
                    RemoveHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                _tblGroupMembers = value
                If _tblGroupMembers IsNot Nothing Then
                    AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                OnNavigationPropertyChanged("tblGroupMembers")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The contact is the principal end of an identifying relationship: it shares this group's key.
    ''' </summary>
    <DataMember>
    Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(value As tblContact)
            If _tblContact IsNot value Then
                ' For a tracked group that is not Added, only a contact whose ContactID already
                ' equals GroupId is accepted; this also guarantees that FixuptblContact will not
                ' try to change the key of such a group.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    If Not Object.Equals(GroupId, value.ContactID) Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                ' FixuptblContact copies the contact's ContactID into GroupId, so assigning a
                ' contact to a new group rekeys the group.
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblTeacher As tblTeacher
        Get
            Return _tblTeacher
        End Get
        Set(value As tblTeacher)
            If _tblTeacher IsNot value Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                ' As with tblActivityRate, clearing this reference also sets TeacherID to Nothing.
                FixuptblTeacher(previousValue, False)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy creation and swap rules as tblActivityPlans, driven by FixuptblGroupWaitingLists.
    ''' </summary>
    <DataMember>
    Public Property tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(value As TrackableCollection(Of tblGroupWaitingList))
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

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Any scalar change moves an Unchanged group to Modified, but an Added or Deleted group keeps
    ''' its state so that it is still inserted or deleted.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify; the related foreign-key setter, reached through the fixup,
    ''' is what changes the state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private but bound to INotifyPropertyChanged, so listeners subscribe through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A data member, so the tracker with its state and recorded values travels with the entity
    ''' under data-contract serialization.
    ''' </summary>
    <DataMember>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily, so reading the property never returns Nothing; the handler is hooked
            ' when the tracker is created.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' When a tracker is assigned, the handler is moved to the new one so this group reacts
            ' only to the tracker it currently holds.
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
    ''' When the tracker is about to move to Deleted, every relationship is dropped so that other
    ''' entities stop referring to this group.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Has the shape of an ObjectStateChanging handler: whatever tracker it is attached to, moving
    ''' that tracker to Deleted marks this group deleted too.
    ''' </summary>
    Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any member is read, so the setters and Fixup methods see IsDeserializing and
    ''' leave the incoming graph as it is.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Every deserialized group, including each result of Clone, starts with tracking enabled.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each reference set to Nothing runs its Fixup, which removes this group from that parent's
    ''' tblGroups and records the old parent if tracking is on; clearing tblActivityRate and
    ''' tblTeacher also clears their nullable keys.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblActivityPlans.Clear()
        Me.tblActivityRate = Nothing
        Me.tblArea = Nothing
        Me.tblBillingType = Nothing
        Me.tblDepartment = Nothing
        Me.tblFunding = Nothing
        Me.tblGenre = Nothing
        Me.tblLedgerCode = Nothing
        Me.tblVATCode = Nothing
        tblGroupMembers.Clear()
        ' FixuptblContact unlinks the contact's tblGroup only if it still refers to this group.
        Me.tblContact = Nothing
        Me.tblTeacher = Nothing
        tblGroupWaitingLists.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps a single-parent association consistent: removes this group from the previous parent's
    ''' tblGroups, adds it to the new parent's, copies the parent's key into the foreign key, then
    ''' records the change. Example: moving from rate R1 to R2 takes the group out of R1.tblGroups,
    ''' puts it into R2.tblGroups and sets DefaultActivityRate to R2.ActivityRate.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        ' The Contains checks stop duplicate entries when the parent's collection fixup calls back
        ' into this property.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblGroups.Contains(Me) Then
                Me.tblActivityRate.tblGroups.Add(Me)
            End If
            DefaultActivityRate = Me.tblActivityRate.ActivityRate
        ElseIf Not skipKeys Then
            ' With no parent, the key is cleared unless the caller passes skipKeys True.
            DefaultActivityRate = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Setting the reference back to the value recorded under "tblActivityRate" removes
            ' that entry, so a change that is undone no longer counts as pending; otherwise the
            ' previous parent is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            ' A parent attached while this group is tracked is made to track too, so edits on
            ' either side are captured.
            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivityRate without skipKeys; because Area is a non-nullable Guid, a
    ''' cleared tblArea leaves Area unchanged.
    ''' </summary>
    Private Sub FixuptblArea(previousValue As tblArea)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblArea IsNot Nothing Then
            If Not Me.tblArea.tblGroups.Contains(Me) Then
                Me.tblArea.tblGroups.Add(Me)
            End If
            ' Goes through the Area setter, which records the original value and raises the
            ' change.
            Area = Me.tblArea.Area
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblArea") AndAlso ChangeTracker.OriginalValues("tblArea") Is Me.tblArea Then
                ChangeTracker.OriginalValues.Remove("tblArea")
            Else
                ChangeTracker.RecordOriginalValue("tblArea", previousValue)
            End If
            If Me.tblArea IsNot Nothing AndAlso Not Me.tblArea.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblArea.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblArea, applied to tblBillingType and the BillingType key.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblBillingType IsNot Nothing Then
            If Not Me.tblBillingType.tblGroups.Contains(Me) Then
                Me.tblBillingType.tblGroups.Add(Me)
            End If
            BillingType = Me.tblBillingType.BillingType
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblArea, applied to tblDepartment and the Department key.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblDepartment IsNot Nothing Then
            If Not Me.tblDepartment.tblGroups.Contains(Me) Then
                Me.tblDepartment.tblGroups.Add(Me)
            End If
            Department = Me.tblDepartment.Department
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblArea, applied to tblFunding and the Funding key.
    ''' </summary>
    Private Sub FixuptblFunding(previousValue As tblFunding)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblFunding IsNot Nothing Then
            If Not Me.tblFunding.tblGroups.Contains(Me) Then
                Me.tblFunding.tblGroups.Add(Me)
            End If
            Funding = Me.tblFunding.Funding
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblFunding.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblArea, applied to tblGenre and the Genre key.
    ''' </summary>
    Private Sub FixuptblGenre(previousValue As tblGenre)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblGenre IsNot Nothing Then
            If Not Me.tblGenre.tblGroups.Contains(Me) Then
                Me.tblGenre.tblGroups.Add(Me)
            End If
            Genre = Me.tblGenre.Genre
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGenre") AndAlso ChangeTracker.OriginalValues("tblGenre") Is Me.tblGenre Then
                ChangeTracker.OriginalValues.Remove("tblGenre")
            Else
                ChangeTracker.RecordOriginalValue("tblGenre", previousValue)
            End If
            If Me.tblGenre IsNot Nothing AndAlso Not Me.tblGenre.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGenre.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblArea; the key is read from the parent's LedgerCodeId property.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblGroups.Contains(Me) Then
                Me.tblLedgerCode.tblGroups.Add(Me)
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
    ''' Same steps as FixuptblArea, applied to tblVATCode and the VATCode key.
    ''' </summary>
    Private Sub FixuptblVATCode(previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblVATCode IsNot Nothing Then
            If Not Me.tblVATCode.tblGroups.Contains(Me) Then
                Me.tblVATCode.tblGroups.Add(Me)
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
    ''' One-to-one fixup: the contact points back through its single tblGroup reference instead of a
    ''' collection.
    ''' </summary>
    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If
        ' The old contact is detached only if it still refers to this group, so a contact already
        ' linked to another group keeps that link.
        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblGroup, Me) Then
            previousValue.tblGroup = Nothing
        End If
        If Me.tblContact IsNot Nothing Then
            ' Sets the contact's back reference before the key is copied.
            Me.tblContact.tblGroup = Me
            ' The group takes the contact's ContactID as its own key; a mismatching tracked group
            ' was already rejected by the tblContact setter.
            GroupId = Me.tblContact.ContactID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContact.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivityRate, applied to the optional teacher reference and TeacherID.
    ''' </summary>
    Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblGroups.Contains(Me) Then
            previousValue.tblGroups.Remove(Me)
        End If
        If Me.tblTeacher IsNot Nothing Then
            If Not Me.tblTeacher.tblGroups.Contains(Me) Then
                Me.tblTeacher.tblGroups.Add(Me)
            End If
            TeacherID = Me.tblTeacher.TeacherID
        ElseIf Not skipKeys Then
            TeacherID = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
            End If
            If Me.tblTeacher IsNot Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblTeacher.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles CollectionChanged for tblActivityPlans: added items get their tblGroup set to this
    ''' group and are tracked; removed items lose the back reference and are recorded as removals.
    ''' </summary>
    Private Sub FixuptblActivityPlans(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblActivityPlan In e.NewItems
                ' Setting the item's side links the child to this group from the other end as
                ' well.
                item.tblGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ' Recorded only while this group is tracked, after the item itself has started
                    ' tracking.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlans", item)
                End If
            Next
        End If
        ' A replace event fills both NewItems and OldItems, so the new item is linked before the
        ' old one is unlinked.
        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityPlan In e.OldItems
                ' The back reference is cleared only if it still points here, so an item already
                ' moved to another group keeps its new parent.
                If ReferenceEquals(item.tblGroup, Me) Then
                    item.tblGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlans", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivityPlans, applied to tblGroupMembers.
    ''' </summary>
    Private Sub FixuptblGroupMembers(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMember In e.NewItems
                item.tblGroup = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMember In e.OldItems
                If ReferenceEquals(item.tblGroup, Me) Then
                    item.tblGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivityPlans, applied to tblGroupWaitingLists.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblGroup = Me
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
                If ReferenceEquals(item.tblGroup, Me) Then
                    item.tblGroup = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class

End Namespace
