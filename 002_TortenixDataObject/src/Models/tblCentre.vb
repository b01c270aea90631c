' Defines a serializable centre record that reports property changes and records its own edits in
' an ObjectChangeTracker. Each centre is keyed by CentreID, which it shares with a contact reached
' through tblContactByCentreID. It also points at an area, billing type, department, funding, live
' prospectus and managing contact, each by a Guid foreign key mirrored by a navigation property.
' Setting a foreign key detaches any navigation object that no longer matches it. Setting a
' navigation object runs a Fixup method that updates the other side, copies its key and records
' the original reference. While deserialization runs, IsDeserializing suspends all of that fixing,
' and tracking is switched on once it ends.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Linq
Imports Tortenix.Manager.DataObject


Namespace Models
	''' <summary>
	''' KnownType lists the related entity types so DataContractSerializer accepts them inside a
	''' centre's graph. IsReference writes shared objects and cycles, such as a contact pointing
	''' back to its centre, as single references.
	''' </summary>
	<Serializable()> _
	<DataContract(IsReference := True)> _
	<KnownType(GetType(tblArea))> _
    <KnownType(GetType(tblBillingType))> _
    <KnownType(GetType(tblDepartment))> _
    <KnownType(GetType(tblFunding))> _
    <KnownType(GetType(tblLiveProspectu))> _
	<KnownType(GetType(tblContact))> _
	Public Class tblCentre
        Implements IRecordCard
        Implements IObjectWithChangeTracker
		Implements INotifyPropertyChanged
		#Region "Enumeration"

		#End Region

		#Region "Constructors"

		''' <summary>
		''' Order matters here: CentreID gets a fresh Guid first, then the contact assignment below
		''' runs FixuptblContactByCentreID, which copies the contact's ContactID into CentreID.
		''' </summary>
		Public Sub New()
			Me.CentreID = System.Guid.NewGuid
			' Each foreign key is assigned a default-constructed Guid, equal to the value the
			' field already holds, so these setters find no change, record nothing and raise no
			' event.
			Me.Funding = New System.Guid
			Me.Area = New System.Guid
			Me.Department = New System.Guid
			Me.BillingType = New System.Guid
			        ' The navigation setter and FixuptblContactByCentreID run here, pointing the
			        ' new contact's tblCentreByCentreID back at this centre.
			        tblContactByCentreID = new tblContact
            ' Keeping both ends of the identifying relationship on one Guid matters because the
            ' CentreID setter detaches the contact whenever the two differ.
            tblContactByCentreID.ContactID= CentreID
            ' Delete compares this category with 16 to decide whether the contact is deleted along
            ' with the centre.
            tblContactByCentreID.ContactCategory = 16
		End Sub

		#End Region

		#Region "IRecordCard Implementation"

		Public ReadOnly Property RecordCardDsc() As string Implements IRecordCard.RecordCardDsc
            Get

                ' The description comes from the linked contact's name, so tblContactByCentreID
                ' must be set when this is read.
                Return tblContactByCentreID.ContactName
            End Get
        End Property

		Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.CentreID
            End Get 
		End Property	

		Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "CentreId"
            End Get
		End Property

        ''' <summary>
        ''' Archive is reported only while a contact is linked; after tblContactByCentreID becomes
        ''' Nothing, for example through ClearNavigationProperties, the card reports False whatever
        ''' Archive holds.
        ''' </summary>
        Public Function GetArchive() As boolean Implements IRecordCard.GetArchive
            If tblContactByCentreID IsNot Nothing Then
                Return Me.Archive
            Else
                Return False
            End If

        End Function

		''' <summary>
		''' Goes through the Archive property, so a real change records the old value, marks the
		''' centre Modified unless it is Added or Deleted, and raises PropertyChanged; setting the
		''' same value does nothing.
		''' </summary>
		Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive

			Me.Archive = Archive
            



        End Sub
		Public Sub Delete() Implements IRecordCard.Delete
            ' ContactCategory 16 XOR 16 gives 0, so the Else branch deletes both contact and
            ' centre. 17 gives 1 and 0 gives 16, both above zero, so only the centre is marked.
            if (tblContactByCentreID.ContactCategory XOR 16) > 0 then
			Me.MarkAsDeleted()
            else 
            ' The contact is marked first because it is reached through tblContactByCentreID, and
            ' once the centre's tracker reports a change to Deleted, HandleObjectStateChanging
            ' nulls that reference.
            tblContactByCentreID.MarkAsDeleted()


			Me.MarkAsDeleted()
            End If
        End Sub
		#End Region

        	#Region "ICloneable Implementations"

		''' <summary>
		''' Same Guid as RecordCardID, read straight from the backing field without going through
		''' the property.
		''' </summary>
		Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
            Return Me._centreID
        End Function

        Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
            Return "Centre"
        End Function

        ''' <summary>
        ''' Lists seven foreign-key and flag properties in declaration order, leaving out CentreID.
        ''' Every name but Archive has a matching case in GetParentEntityType, which returns Nothing
        ''' for Archive.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
            Dim lstProperties As New List(Of String)
            Dim _Funding As String
            _Funding = "Funding"
            lstProperties.Add(_Funding)
            Dim _Area As String
            _Area = "Area"
            lstProperties.Add(_Area)
            Dim _Department As String
            _Department = "Department"
            lstProperties.Add(_Department)
            Dim _BillingType As String
            _BillingType = "BillingType"
            lstProperties.Add(_BillingType)
            Dim _Manager As String
            _Manager = "Manager"
            lstProperties.Add(_Manager)
            Dim _ProspectusID As String
            _ProspectusID = "ProspectusID"
            lstProperties.Add(_ProspectusID)
            Dim _Archive As String
            _Archive = "Archive"
            lstProperties.Add(_Archive)

            return lstProperties
        End Function

        ''' <summary>
        ''' ToLower makes the match case-insensitive, so "Area" and "AREA" both give tblArea. The
        ''' argument must not be Nothing, since ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
            Select case ForeignKeyPropertyName.ToLower()
                Case "area"
                        return GetType(tblArea)

                Case "billingtype"
                        return GetType(tblBillingType)

                Case "department"
                        return GetType(tblDepartment)

                Case "funding"
                        return GetType(tblFunding)

                Case "prospectusid"
                        return GetType(tblLiveProspectu)

                ' CentreID and Manager both lead to tblContact: CentreID through the one-to-one
                ' identifying link, Manager through the nullable managing-contact key.
                Case "centreid"
                        return GetType(tblContact)

                Case "manager"
                        return GetType(tblContact)

            End Select

            ' Names with no case, such as "Archive" or an unknown name, give Nothing, so callers
            ' must check the result before using it.
            Return Nothing
        End Function

		Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
			Return "tblCentres"
		End Function

		''' <summary>
		''' Returns False for any entity and changes nothing. Entity must not be Nothing because
		''' GetType is called on it.
		''' </summary>
		Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker)As Boolean Implements IRecordCard.AddEntityToCollection
			Dim _t As Type = Entity.GetType
			Return false
		End Function

		''' <summary>
		''' Like AddEntityToCollection, returns False for any entity and leaves the centre
		''' unchanged.
		''' </summary>
		Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker)As Boolean Implements IRecordCard.RemoveEntityFromCollection
			Dim _t As Type = Entity.GetType

			Return False
        End Function

		''' <summary>
		''' Deep copy by a serializer round trip: the navigation properties and ChangeTracker are
		''' data members, so related objects reachable from the centre are copied too. IsReference
		''' keeps shared objects shared inside the copy.
		''' </summary>
		Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone  
			Dim _s As DataContractSerializer = new DataContractSerializer(GetType(tblCentre))
			Using _ms As MemoryStream = new MemoryStream()
				 _s.WriteObject(_ms, Me)
				' Rewinds so ReadObject starts at the first byte written rather than at the end of
				' the stream.
				_ms.Position = 0
				' ReadObject runs OnDeserializingMethod and OnDeserializedMethod on each new
				' centre, so fixups stay off while the copy is built and the copy ends with
				' tracking enabled.
				Return DirectCast(_s.ReadObject(_ms), tblCentre)
			End Using
		End Function

		#End Region

		#Region "Complex Type Properties"

		#End Region

		#Region "Scalar Property Change Handlers - Primitive Types"

		Partial Private Sub OnCentreIDChanging(ByVal value As System.Guid)
		End Sub
		Partial Private Sub OnCentreIDChanged()
		End Sub

		Partial Private Sub OnFundingChanging(ByVal value As System.Guid)
		End Sub
		Partial Private Sub OnFundingChanged()
		End Sub

		Partial Private Sub OnAreaChanging(ByVal value As System.Guid)
		End Sub
		Partial Private Sub OnAreaChanged()
		End Sub

		Partial Private Sub OnDepartmentChanging(ByVal value As System.Guid)
		End Sub
		Partial Private Sub OnDepartmentChanged()
		End Sub

		Partial Private Sub OnBillingTypeChanging(ByVal value As System.Guid)
		End Sub
		Partial Private Sub OnBillingTypeChanged()
		End Sub

		Partial Private Sub OnManagerChanging(ByVal value As Global.System.Nullable(Of System.Guid))
		End Sub
		Partial Private Sub OnManagerChanged()
		End Sub

		Partial Private Sub OnProspectusIDChanging(ByVal value As Global.System.Nullable(Of System.Guid))
		End Sub
		Partial Private Sub OnProspectusIDChanged()
		End Sub

		Partial Private Sub OnArchiveChanging(ByVal value As Boolean)
		End Sub
		Partial Private Sub OnArchiveChanged()
		End Sub
		#End Region

		#Region "Scalar Properties - Primitive Types"

		<DataMemberAttribute()> _
		Public Property CentreID() As System.Guid
			Get
				Return Me._centreID
			End Get
			Set
				' Object.Equals on the boxed Guids compares values, so assigning the current key
				' again neither throws nor raises PropertyChanged.
				If (Object.Equals(Me._centreID, value) = False) Then
					' A key may change only while tracking is off or the centre is Added; in any
					' other tracked state this throws before anything is written.
					If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
						Throw New InvalidOperationException("The property 'CentreID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
					End If
					Me.OnCentreIDChanging(value)
					' While deserializing, the contact may not be fully read yet, so it is neither
					' compared nor detached.
					If Not Me.IsDeserializing Then
					' The contact is detached when its ContactID no longer equals the new key; a
					' contact whose ContactID already matches is kept.
					If (Me.tblContactByCentreID IsNot Nothing) Then
						If (Object.Equals(Me.tblContactByCentreID.ContactID, value) = False) Then
							Me.tblContactByCentreID = Nothing
						End If
					End If
					End If
					' Unlike the foreign keys, no original value is passed to the tracker for the
					' key.
					Me._centreID = value
					Me.OnPropertyChanged("CentreID")
					Me.OnCentreIDChanged()
				End If
			End Set
		End Property
		Private _centreID As System.Guid


		''' <summary>
		''' Funding, Area, Department, BillingType, Manager and ProspectusID share one setter
		''' pattern: record the old value, detach a navigation object whose key no longer matches,
		''' then store, notify and mark Modified.
		''' </summary>
		<DataMemberAttribute()> _
		Public Property Funding() As System.Guid
			Get
				Return Me._funding
			End Get
			Set
				If (Object.Equals(Me._funding, value) = False) Then
					Me.OnFundingChanging(value)
					' The old value is passed to RecordOriginalValue before the field is
					' overwritten; after the assignment only the new value would be available.
					Me.ChangeTracker.RecordOriginalValue("Funding", Me._funding)
					If Not Me.IsDeserializing Then
					If (Me.tblFunding IsNot Nothing) Then
						' Example: with tblFunding holding key F1, setting Funding to F1 keeps the
						' navigation. Setting it to F2 sets tblFunding to Nothing, and that fixup
						' removes this centre from the old funding's tblCentres.
						If (Object.Equals(Me.tblFunding.Funding, value) = False) Then
							Me.tblFunding = Nothing
						End If
					End If
					End If
					Me._funding = value
					Me.OnPropertyChanged("Funding")
					Me.OnFundingChanged()
				End If
			End Set
		End Property
		Private _funding As System.Guid

		<DataMemberAttribute()> _
		Public Property Area() As System.Guid
			Get
				Return Me._area
			End Get
			Set
				If (Object.Equals(Me._area, value) = False) Then
					Me.OnAreaChanging(value)
					Me.ChangeTracker.RecordOriginalValue("Area", Me._area)
					If Not Me.IsDeserializing Then
					If (Me.tblArea IsNot Nothing) Then
						If (Object.Equals(Me.tblArea.Area, value) = False) Then
							Me.tblArea = Nothing
						End If
					End If
					End If
					Me._area = value
					Me.OnPropertyChanged("Area")
					Me.OnAreaChanged()
				End If
			End Set
		End Property
		Private _area As System.Guid

		<DataMemberAttribute()> _
		Public Property Department() As System.Guid
			Get
				Return Me._department
			End Get
			Set
				If (Object.Equals(Me._department, value) = False) Then
					Me.OnDepartmentChanging(value)
					Me.ChangeTracker.RecordOriginalValue("Department", Me._department)
					If Not Me.IsDeserializing Then
					If (Me.tblDepartment IsNot Nothing) Then
						If (Object.Equals(Me.tblDepartment.Department, value) = False) Then
							Me.tblDepartment = Nothing
						End If
					End If
					End If
					Me._department = value
					Me.OnPropertyChanged("Department")
					Me.OnDepartmentChanged()
				End If
			End Set
		End Property
		Private _department As System.Guid

		<DataMemberAttribute()> _
		Public Property BillingType() As System.Guid
			Get
				Return Me._billingType
			End Get
			Set
				If (Object.Equals(Me._billingType, value) = False) Then
					Me.OnBillingTypeChanging(value)
					Me.ChangeTracker.RecordOriginalValue("BillingType", Me._billingType)
					If Not Me.IsDeserializing Then
					If (Me.tblBillingType IsNot Nothing) Then
						If (Object.Equals(Me.tblBillingType.BillingType, value) = False) Then
							Me.tblBillingType = Nothing
						End If
					End If
					End If
					Me._billingType = value
					Me.OnPropertyChanged("BillingType")
					Me.OnBillingTypeChanged()
				End If
			End Set
		End Property
		Private _billingType As System.Guid

		<DataMemberAttribute()> _
		Public Property Manager() As Global.System.Nullable(Of System.Guid)
			Get
				Return Me._manager
			End Get
			Set
				' Object.Equals treats two empty nullable values as equal, since both box to
				' Nothing, so clearing an already empty Manager does nothing. Nothing against a
				' Guid counts as a change.
				If (Object.Equals(Me._manager, value) = False) Then
					Me.OnManagerChanging(value)
					Me.ChangeTracker.RecordOriginalValue("Manager", Me._manager)
					If Not Me.IsDeserializing Then
					If (Me.tblContactByManager IsNot Nothing) Then
						' An empty Manager never equals a contact's ContactID, so setting Manager
						' to Nothing always detaches the manager contact.
						If (Object.Equals(Me.tblContactByManager.ContactID, value) = False) Then
							Me.tblContactByManager = Nothing
						End If
					End If
					End If
					Me._manager = value
					Me.OnPropertyChanged("Manager")
					Me.OnManagerChanged()
				End If
			End Set
		End Property
		Private _manager As Global.System.Nullable(Of System.Guid)

		''' <summary>
		''' Unlike the non-nullable keys, FixuptblLiveProspectu empties this value when the
		''' prospectus is detached.
		''' </summary>
		<DataMemberAttribute()> _
		Public Property ProspectusID() As Global.System.Nullable(Of System.Guid)
			Get
				Return Me._prospectusID
			End Get
			Set
				If (Object.Equals(Me._prospectusID, value) = False) Then
					Me.OnProspectusIDChanging(value)
					Me.ChangeTracker.RecordOriginalValue("ProspectusID", Me._prospectusID)
					If Not Me.IsDeserializing Then
					If (Me.tblLiveProspectu IsNot Nothing) Then
						If (Object.Equals(Me.tblLiveProspectu.ProspectusID, value) = False) Then
							Me.tblLiveProspectu = Nothing
						End If
					End If
					End If
					Me._prospectusID = value
					Me.OnPropertyChanged("ProspectusID")
					Me.OnProspectusIDChanged()
				End If
			End Set
		End Property
		Private _prospectusID As Global.System.Nullable(Of System.Guid)

		<DataMemberAttribute()> _
		Public Property Archive() As Boolean
			Get
				Return Me._archive
			End Get
			Set
				' Archive has no navigation counterpart, so the setter only records the old value,
				' notifies and marks the centre Modified.
				If (Object.Equals(Me._archive, value) = False) Then
					Me.OnArchiveChanging(value)
					Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
					Me._archive = value
					Me.OnPropertyChanged("Archive")
					Me.OnArchiveChanged()
				End If
			End Set
		End Property
		Private _archive As Boolean

		#End Region

		#Region "Navigation Properties"

        <DataMemberAttribute()> _
        Public Property tblArea As tblArea
            Get
                Return _tblArea
            End Get
            Set
                ' Comparison is by reference, so replacing an object with a different instance
                ' that carries the same key still runs the fixup.
                If Not ReferenceEquals(_tblArea, Value) Then
                    Dim previousValue As tblArea = _tblArea
                    _tblArea = value
                    ' The field is updated before the fixup, because FixuptblArea reads the new
                    ' area through the property and gets the old one only from previousValue.
                    FixuptblArea(previousValue)
                    ' OnNavigationPropertyChanged only raises PropertyChanged. The centre becomes
                    ' Modified through the Area setter called in the fixup, and only when the key
                    ' actually changes.
                    Me.OnNavigationPropertyChanged("tblArea")
                End If
            End Set
        End Property
        Private _tblArea As tblArea

		<DataMemberAttribute()> _
		Public Property tblBillingType As tblBillingType
			Get
				Return _tblBillingType
			End Get
			Set
				If (Not ReferenceEquals(_tblBillingType, Value)) Then
					Dim previousValue As tblBillingType = Me._tblBillingType
					_tblBillingType = value
					FixuptblBillingType(previousValue)
					Me.OnNavigationPropertyChanged("tblBillingType")
				End If
			End Set
		End Property
		Private _tblBillingType As tblBillingType

		<DataMemberAttribute()> _
		Public Property tblDepartment As tblDepartment
			Get
				Return _tblDepartment
			End Get
			Set
				If (Not ReferenceEquals(_tblDepartment, Value)) Then
					Dim previousValue As tblDepartment = Me._tblDepartment
					_tblDepartment = value
					FixuptblDepartment(previousValue)
					Me.OnNavigationPropertyChanged("tblDepartment")
				End If
			End Set
		End Property
		Private _tblDepartment As tblDepartment

		<DataMemberAttribute()> _
		Public Property tblFunding As tblFunding
			Get
				Return _tblFunding
			End Get
			Set
				If (Not ReferenceEquals(_tblFunding, Value)) Then
					Dim previousValue As tblFunding = Me._tblFunding
					_tblFunding = value
					FixuptblFunding(previousValue)
					Me.OnNavigationPropertyChanged("tblFunding")
				End If
			End Set
		End Property
		Private _tblFunding As tblFunding

		<DataMemberAttribute()> _
		Public Property tblLiveProspectu As tblLiveProspectu
			Get
				Return _tblLiveProspectu
			End Get
			Set
				If (Not ReferenceEquals(_tblLiveProspectu, Value)) Then
					Dim previousValue As tblLiveProspectu = Me._tblLiveProspectu
					_tblLiveProspectu = value
					FixuptblLiveProspectu(previousValue)
					Me.OnNavigationPropertyChanged("tblLiveProspectu")
				End If
			End Set
		End Property
		Private _tblLiveProspectu As tblLiveProspectu

		<DataMemberAttribute()> _
		Public Property tblContactByCentreID As tblContact
			Get
				Return _tblContactByCentreID
			End Get
			Set
				If (Not ReferenceEquals(_tblContactByCentreID, Value)) Then
					' With tracking on and the centre not Added, only a contact whose ContactID
					' already equals CentreID may be attached. Nothing is always accepted, which
					' lets ClearNavigationProperties detach the contact.
					If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso
						Me.ChangeTracker.State <> ObjectState.Added AndAlso
						Value IsNot Nothing) Then
						If (Not Object.Equals(Me.CentreID, Value.ContactID)) Then
							Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
						End If
					End If
					Dim previousValue As tblContact = Me._tblContactByCentreID
					_tblContactByCentreID = Value
					FixuptblContactByCentreID(previousValue)
					Me.OnNavigationPropertyChanged("tblContactByCentreID")
				End If
			End Set
		End Property
		Private _tblContactByCentreID As tblContact

		''' <summary>
		''' The managing contact's ContactID is stored in Manager, and that contact lists this
		''' centre in its tblCentreByManager collection.
		''' </summary>
		<DataMemberAttribute()> _
		Public Property tblContactByManager As tblContact
			Get
				Return _tblContactByManager
			End Get
			Set
				If (Not ReferenceEquals(_tblContactByManager, Value)) Then
					Dim previousValue As tblContact = Me._tblContactByManager
					_tblContactByManager = Value
					FixuptblContactByManager(previousValue)
					Me.OnNavigationPropertyChanged("tblContactByManager")
				End If
			End Set
		End Property
		Private _tblContactByManager As tblContact

		#End Region

		#Region "ChangeTracking"

		Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
			' Added and Deleted are kept, so a property change cannot turn a new or deleted centre
			' into a modified one; every other state becomes Modified.
			If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
				 Me.ChangeTracker.State = ObjectState.Modified
			End If
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' The state is left alone here; the foreign-key setter reached from the fixup changes it.
		''' </summary>
		Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' The event is private and exists only as the INotifyPropertyChanged implementation, so
		''' listeners subscribe through that interface.
		''' </summary>
		Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

		#End Region

		#Region "Change Tracking"

		''' <summary>
		''' The field is excluded from binary serialization; the data-contract path reads and writes
		''' the tracker through the ChangeTracker property instead.
		''' </summary>
		<NonSerialized()> _
		Private _changeTracker As ObjectChangeTracker

		<DataMemberAttribute()> _
		Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
			Get
				' Created on first use, so reading ChangeTracker never yields Nothing, and the
				' state-change handler is attached as soon as the tracker exists.
				If (Me._changeTracker Is Nothing) Then
					Me._changeTracker = New ObjectChangeTracker()
					AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
				End If
				Return Me._changeTracker
			End Get
			Set
				' The handler moves from the old tracker to the new one; without RemoveHandler, a
				' replaced tracker going to Deleted would still clear this centre's navigations.
				If (Not Me._changeTracker Is Nothing) Then
					RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
				End If
				Me._changeTracker = value
				If (Not Me._changeTracker Is Nothing) Then
					AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
				End If
			End Set
		End Property

		''' <summary>
		''' We need to make sure that the foreign key is set to null
		''' when the object gets marked as Deleted. 
		''' This handler gets called when the state gets changed to Deleted,
		''' before the actual change is recorded by the ObjectChangeTracker.
		''' </summary>
		Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
			If (e.NewState = ObjectState.Deleted) Then
				Me.ClearNavigationProperties()
			End If
		End Sub

		''' <summary>
		''' Handles what needs to be done for cascade delete
		''' </summary>
		Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
			' Whichever tracker this handler is attached to, its move to Deleted marks this centre
			' deleted as well.
			If (e.NewState = ObjectState.Deleted) Then
				Me.MarkAsDeleted()
			End If
		End Sub

		''' <summary>
		''' True only between OnDeserializingMethod and OnDeserializedMethod. The key setters and
		''' every Fixup method read it so they leave a half-built graph alone.
		''' </summary>
		Private _isDeserializing As Boolean
		Protected Property IsDeserializing() As Boolean
			Get
				Return _isDeserializing
			End Get
			Private Set(value As Boolean)
				_isDeserializing = value
			End Set
		End Property

		''' <summary>
		''' Runs before any member is read, so the property setters the serializer calls while
		''' filling members already see IsDeserializing as True.
		''' </summary>
		<global.System.Runtime.Serialization.OnDeserializingAttribute()> 
		Public Sub OnDeserializingMethod(ByVal context As StreamingContext) 
			IsDeserializing = True
		End Sub

		<global.System.Runtime.Serialization.OnDeserializedAttribute()> 
		Public Sub OnDeserializedMethod(ByVal context As StreamingContext) 
			IsDeserializing = False
            ' Every centre coming out of deserialization, including a Clone result, starts with
            ' tracking on, so later edits are recorded and a key change outside the Added state
            ' throws.
            Me.ChangeTracker.ChangeTrackingEnabled = True
		End Sub

		''' <summary>
		''' Nulls out all navigation properties,
		''' including both sides of each relationship and
		''' reference navigation properties
		''' </summary>
		Protected Overridable Sub ClearNavigationProperties()
            ' Each assignment runs its setter and fixup, removing this centre from the old
            ' objects' collections. Area, BillingType, Department and Funding keep their Guids,
            ' while the prospectus and manager fixups empty ProspectusID and Manager.
            Me.tblArea = Nothing
			Me.tblBillingType = Nothing
			Me.tblDepartment = Nothing
			Me.tblFunding = Nothing
			Me.tblLiveProspectu = Nothing
			' The fixup clears the old contact's tblCentreByCentreID only if it points here;
			' CentreID keeps its value.
			Me.tblContactByCentreID = Nothing
			Me.tblContactByManager = Nothing
		End Sub

        ''' <summary>
        ''' Steps in order: leave the old area's tblCentres, join the new area's, copy its key into
        ''' Area, then update the original-value record and start tracking the new area.
        ''' </summary>
        Private Sub FixuptblArea(ByVal previousValue as tblArea)
            If (Me.IsDeserializing) Then
                Return
            End If
            ' Contains guards both Remove and Add, so running the fixup twice does not add this
            ' centre to a collection a second time.
            If (Not previousValue Is Nothing AndAlso previousValue.tblCentres.Contains(Me)) Then
                previousValue.tblCentres.Remove(Me)
            End If
            If (Not Me.tblArea Is Nothing) Then
                If (Not Me.tblArea.tblCentres.Contains(Me)) Then
                    Me.tblArea.tblCentres.Add(Me)
                End If
				' The Area setter then compares against tblArea.Area, finds them equal and keeps
				' the navigation, so key and reference agree.
				Me.Area = Me.tblArea.Area
            End If
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                ' If the stored original is the reference now set, the change has been undone and
                ' the entry is dropped. For example, if A to B left A stored, switching back to A
                ' removes the entry; otherwise previousValue is recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblArea") AndAlso Me.ChangeTracker.OriginalValues("tblArea") Is Me.tblArea) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblArea")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblArea", previousValue)
                End If
                ' An object attached to a tracked centre has StartTracking called on it when its
                ' own tracking is off.
                If (Not Me.tblArea Is Nothing AndAlso Not Me.tblArea.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblArea.StartTracking()
                End If
            End If
        End Sub

		''' <summary>
		''' Same steps as FixuptblArea, applied to tblBillingType and the BillingType key.
		''' </summary>
		Private Sub FixuptblBillingType(ByVal previousValue as tblBillingType)
			If Me.IsDeserializing Then
			    Return
			End If
			If (Not previousValue Is Nothing AndAlso previousValue.tblCentres.Contains(Me)) Then
				previousValue.tblCentres.Remove(Me)
			End If
			If (Not Me.tblBillingType Is Nothing) Then 
				If (Not Me.tblBillingType.tblCentres.Contains(Me)) Then
					Me.tblBillingType.tblCentres.Add(Me)
				End If
				Me.BillingType = Me.tblBillingType.BillingType
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
					Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
				End If
				If (Not Me.tblBillingType Is Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblBillingType.StartTracking() 
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblArea, applied to tblDepartment and the Department key.
		''' </summary>
		Private Sub FixuptblDepartment(ByVal previousValue as tblDepartment)
			If Me.IsDeserializing Then
			    Return
			End If
			If (Not previousValue Is Nothing AndAlso previousValue.tblCentres.Contains(Me)) Then
				previousValue.tblCentres.Remove(Me)
			End If
			If (Not Me.tblDepartment Is Nothing) Then 
				If (Not Me.tblDepartment.tblCentres.Contains(Me)) Then
					Me.tblDepartment.tblCentres.Add(Me)
				End If
				Me.Department = Me.tblDepartment.Department
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso Me.ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment) Then
					Me.ChangeTracker.OriginalValues.Remove("tblDepartment")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
				End If
				If (Not Me.tblDepartment Is Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblDepartment.StartTracking() 
				End If
			End If
		End Sub

		''' <summary>
		''' Same steps as FixuptblArea, applied to tblFunding and the Funding key.
		''' </summary>
		Private Sub FixuptblFunding(ByVal previousValue as tblFunding)
			If Me.IsDeserializing Then
			    Return
			End If
			If (Not previousValue Is Nothing AndAlso previousValue.tblCentres.Contains(Me)) Then
				previousValue.tblCentres.Remove(Me)
			End If
			If (Not Me.tblFunding Is Nothing) Then 
				If (Not Me.tblFunding.tblCentres.Contains(Me)) Then
					Me.tblFunding.tblCentres.Add(Me)
				End If
				Me.Funding = Me.tblFunding.Funding
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso Me.ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding) Then
					Me.ChangeTracker.OriginalValues.Remove("tblFunding")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
				End If
				If (Not Me.tblFunding Is Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblFunding.StartTracking() 
				End If
			End If
		End Sub

		''' <summary>
		''' Follows FixuptblArea, except that detaching the prospectus also empties ProspectusID
		''' unless skipKeys is True; the navigation setter leaves skipKeys False.
		''' </summary>
		Private Sub FixuptblLiveProspectu(ByVal previousValue as tblLiveProspectu,
                                 Optional ByVal skipKeys As Boolean = False)
			If Me.IsDeserializing Then
			    Return
			End If
			If (Not previousValue Is Nothing AndAlso previousValue.tblCentres.Contains(Me)) Then
				previousValue.tblCentres.Remove(Me)
			End If
			If (Not Me.tblLiveProspectu Is Nothing) Then 
				If (Not Me.tblLiveProspectu.tblCentres.Contains(Me)) Then
					Me.tblLiveProspectu.tblCentres.Add(Me)
				End If
				Me.ProspectusID = Me.tblLiveProspectu.ProspectusID
            ElseIf Not skipKeys Then
                ProspectusID = New System.Nullable(Of Guid)
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblLiveProspectu") AndAlso Me.ChangeTracker.OriginalValues("tblLiveProspectu") Is Me.tblLiveProspectu) Then
					Me.ChangeTracker.OriginalValues.Remove("tblLiveProspectu")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblLiveProspectu", previousValue)
				End If
				If (Not Me.tblLiveProspectu Is Nothing AndAlso Not Me.tblLiveProspectu.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblLiveProspectu.StartTracking() 
				End If
			End If
		End Sub

		''' <summary>
		''' One-to-one form of the fixup: instead of a collection, the contact's single
		''' tblCentreByCentreID reference is set or cleared.
		''' </summary>
		Private Sub FixuptblContactByCentreID(ByVal previousValue as tblContact)
			If Me.IsDeserializing Then
			    Return
			End If
			' The back-reference is cleared only if it still points to this centre, so a contact
			' already moved to another centre is left alone.
			If (Not previousValue Is Nothing AndAlso ReferenceEquals(previousValue.tblCentreByCentreID, Me)) Then
				previousValue.tblCentreByCentreID = Nothing
			End If
			If (Not Me.tblContactByCentreID Is Nothing) Then
				Me.tblContactByCentreID.tblCentreByCentreID = Me
				' When tracking is on and the centre is not Added, the navigation setter has
				' already required ContactID to equal CentreID, so this assignment changes the key
				' only where the CentreID setter permits it.
				Me.CentreID = Me.tblContactByCentreID.ContactID
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblContactByCentreID") AndAlso Me.ChangeTracker.OriginalValues("tblContactByCentreID") Is Me.tblContactByCentreID) Then
					Me.ChangeTracker.OriginalValues.Remove("tblContactByCentreID")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblContactByCentreID", previousValue)
				End If
				If (Not Me.tblContactByCentreID Is Nothing AndAlso Not Me.tblContactByCentreID.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblContactByCentreID.StartTracking()
				End If
			End If
		End Sub

        ''' <summary>
        ''' Follows FixuptblLiveProspectu, using the contact's tblCentreByManager collection and the
        ''' nullable Manager key, which is emptied on detach unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblContactByManager(ByVal previousValue as tblContact, Optional ByVal skipKeys As Boolean = False)
			If Me.IsDeserializing Then
			    Return
			End If
			If (Not previousValue Is Nothing AndAlso previousValue.tblCentreByManager.Contains(Me)) Then
				previousValue.tblCentreByManager.Remove(Me)
			End If
			If (Not Me.tblContactByManager Is Nothing) Then
				If (Not Me.tblContactByManager.tblCentreByManager.Contains(Me)) Then
					Me.tblContactByManager.tblCentreByManager.Add(Me)
				End If
				' Copying ContactID into Manager makes the Manager setter find a matching
				' tblContactByManager and keep it.
				Me.Manager = Me.tblContactByManager.ContactID
            ElseIf Not skipKeys Then
                Me.Manager = New System.Nullable(Of Guid)
			End If
			If (Me.ChangeTracker.ChangeTrackingEnabled) Then
				If (Me.ChangeTracker.OriginalValues.ContainsKey("tblContactByManager") AndAlso Me.ChangeTracker.OriginalValues("tblContactByManager") Is Me.tblContactByManager) Then
					Me.ChangeTracker.OriginalValues.Remove("tblContactByManager")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblContactByManager", previousValue)
				End If
				If (Not Me.tblContactByManager Is Nothing AndAlso Not Me.tblContactByManager.ChangeTracker.ChangeTrackingEnabled) Then
					Me.tblContactByManager.StartTracking()
				End If
			End If
		End Sub
 
		#End Region




	End Class 
End Namespace
